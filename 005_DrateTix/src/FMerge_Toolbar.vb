''' <summary>
''' Toolbar user control. Each button is shown or hidden and enabled or disabled through the
''' properties below. Every click reaches the host form as a parameterless event.
''' </summary>
Public Class FMerge_Toolbar

    ''' <summary>
    ''' Flags behind the Show* properties. They start True to match the designer layout, where every
    ''' button is shown. The getters return these flags, not the controls' real width or visibility.
    ''' </summary>
    Dim blnNew As Boolean = True
    Dim blnSave As Boolean = True
    Dim blnDelete As Boolean = True
    Dim blnUp As Boolean = True
    Dim blnDown As Boolean = True
    Dim blnProcess As Boolean = True
    Dim blnPrint As Boolean = True
    Dim blnExport As Boolean = True
    Dim blnImport As Boolean = True
    Dim blnGenerate As Boolean = True
    Dim blnClose As Boolean = True
    Dim blnCopy As Boolean = True
    Dim blnRecurring As Boolean = True

    ''' <summary>
    ''' Flags behind the Enabled* properties. True matches the designer state, where every button is
    ''' enabled.
    ''' </summary>
    Dim blnSaveEnable As Boolean = True
    Dim blnNewEnable As Boolean = True
    Dim blnDeleteEnable As Boolean = True
    Dim blnUpEnable As Boolean = True
    Dim blnDownEnable As Boolean = True
    Dim blnProcessEnable As Boolean = True
    Dim blnPrintEnable As Boolean = True
    Dim blnExportEnable As Boolean = True
    Dim blnImportEnable As Boolean = True
    Dim blnGenerateEnable As Boolean = True
    Dim blnCloseEnable As Boolean = True
    Dim blnRecurringEnable As Boolean = True
    Dim blnCopyEnable As Boolean = True

#Region " Toolbar Custom Properties"
    ''' <summary>
    ''' Hides by setting Width to 0 instead of Visible. The buttons are docked Left, so the ones
    ''' after it shift over by the removed width. For example, hiding this 109-wide button moves
    ''' Save and New from x=109 to x=0. A zero-width button is still enabled and visible, so TabStop
    ''' is cleared to keep Tab from landing on it. Showing always writes the fixed width, which
    ''' overwrites any width set elsewhere.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowSaveNCloseButton() As Boolean
        Get
            Return blnSave
        End Get
        Set(ByVal value As Boolean)
            blnSave = value
            With btnSaveNClose
                If blnSave = True Then
                    .Width = 109
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 102 restores the designer width of Save and New.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowSaveNNewButton() As Boolean
        Get
            Return blnNew
        End Get
        Set(ByVal value As Boolean)
            blnNew = value
            With btnSaveNNew
                If blnNew = True Then
                    .Width = 102
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 56 is the designer width of Delete.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowDeleteButton() As Boolean
        Get
            Return blnDelete
        End Get
        Set(ByVal value As Boolean)
            blnDelete = value
            With btnDelete
                If blnDelete = True Then
                    .Width = 56
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 36 is the designer width of Up.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowUpButton() As Boolean
        Get
            Return blnUp
        End Get
        Set(ByVal value As Boolean)
            blnUp = value
            With btnUp
                If blnUp = True Then
                    .Width = 36
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 52 is the designer width of Down.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowDownButton() As Boolean
        Get
            Return blnDown
        End Get
        Set(ByVal value As Boolean)
            blnDown = value
            With btnDown
                If blnDown = True Then
                    .Width = 52
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 65 is the designer width of Process.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowProcessButton() As Boolean
        Get
            Return blnProcess
        End Get
        Set(ByVal value As Boolean)
            blnProcess = value
            With btnProcess
                If blnProcess = True Then
                    .Width = 65
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 46 is the designer width of Print.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowPrintButton() As Boolean
        Get
            Return blnPrint
        End Get
        Set(ByVal value As Boolean)
            blnPrint = value
            With btnPrint
                If blnPrint = True Then
                    .Width = 46
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 56 is the designer width of Export.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowExportButton() As Boolean
        Get
            Return blnExport
        End Get
        Set(ByVal value As Boolean)
            blnExport = value
            With btnExport
                If blnExport = True Then
                    .Width = 56
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 56 is the designer width of Import.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowImportButton() As Boolean
        Get
            Return blnImport
        End Get
        Set(ByVal value As Boolean)
            blnImport = value
            With btnImport
                If blnImport = True Then
                    .Width = 56
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; showing sets Width to 76.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowGenerateButton() As Boolean
        Get
            Return blnGenerate
        End Get
        Set(ByVal value As Boolean)
            blnGenerate = value
            With btnGenerate
                If blnGenerate = True Then
                    .Width = 76
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; 52 is the designer width of Close.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowCloseButton() As Boolean
        Get
            Return blnClose
        End Get
        Set(ByVal value As Boolean)
            blnClose = value
            With btnClose
                If blnClose = True Then
                    .Width = 52
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' The Recurring menu sits in a ToolStrip docked Right, not in a Left-docked button. It is
    ''' hidden through Visible, and TabStop is cleared along with it.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowRecurringMenu() As Boolean
        Get
            Return blnRecurring
        End Get
        Set(ByVal value As Boolean)
            blnRecurring = value
            With ToolStrip
                If blnRecurring = True Then
                    .Visible = True
                    .TabStop = True
                Else
                    .Visible = False
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Same zero-width hiding; showing sets Width to 52.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property ShowCopyButton() As Boolean
        Get
            Return blnCopy
        End Get
        Set(ByVal value As Boolean)
            blnCopy = value
            With btnCopy
                If blnCopy = True Then
                    .Width = 52
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If
            End With
        End Set
    End Property
    ''' <summary>
    ''' Disabling also tints the button LightGray through TransparentColor. Re-enabling sets only
    ''' Enabled. TransparentColor changes again only in the Enter, Leave or hover handlers.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledSaveNCloseButton() As Boolean
        Get
            Return blnSaveEnable
        End Get
        Set(ByVal value As Boolean)
            blnSaveEnable = value
            If blnSaveEnable = True Then
                Me.btnSaveNClose.Enabled = True
            Else
                Me.btnSaveNClose.Enabled = False
                btnSaveNClose.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledSaveNNewButton() As Boolean
        Get
            Return blnNewEnable
        End Get
        Set(ByVal value As Boolean)
            blnNewEnable = value
            If blnNewEnable = True Then
                Me.btnSaveNNew.Enabled = True
            Else
                Me.btnSaveNNew.Enabled = False
                btnSaveNNew.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledDeleteButton() As Boolean
        Get
            Return blnDeleteEnable
        End Get
        Set(ByVal value As Boolean)
            blnDeleteEnable = value
            If blnDeleteEnable = True Then
                Me.btnDelete.Enabled = True
            Else
                Me.btnDelete.Enabled = False
                btnDelete.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets only Enabled; no tint is applied when disabling.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledUpButton() As Boolean
        Get
            Return blnUpEnable
        End Get
        Set(ByVal value As Boolean)
            blnUpEnable = value
            If blnUpEnable = True Then
                Me.btnUp.Enabled = True
            Else
                Me.btnUp.Enabled = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets only Enabled; no tint is applied when disabling.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledDownButton() As Boolean
        Get
            Return blnDownEnable
        End Get
        Set(ByVal value As Boolean)
            blnDownEnable = value
            If blnDownEnable = True Then
                Me.btnDown.Enabled = True
            Else
                Me.btnDown.Enabled = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledProcessButton() As Boolean
        Get
            Return blnProcessEnable
        End Get
        Set(ByVal value As Boolean)
            blnProcessEnable = value
            If blnProcessEnable = True Then
                Me.btnProcess.Enabled = True
            Else
                Me.btnProcess.Enabled = False
                btnProcess.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledPrintButton() As Boolean
        Get
            Return blnPrintEnable
        End Get
        Set(ByVal value As Boolean)
            blnPrintEnable = value
            If blnPrintEnable = True Then
                Me.btnPrint.Enabled = True
            Else
                Me.btnPrint.Enabled = False
                btnPrint.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledExportButton() As Boolean
        Get
            Return blnExportEnable
        End Get
        Set(ByVal value As Boolean)
            blnExportEnable = value
            If blnExportEnable = True Then
                Me.btnExport.Enabled = True
            Else
                Me.btnExport.Enabled = False
                btnExport.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledImportButton() As Boolean
        Get
            Return blnImportEnable
        End Get
        Set(ByVal value As Boolean)
            blnImportEnable = value
            If blnImportEnable = True Then
                Me.btnImport.Enabled = True
            Else
                Me.btnImport.Enabled = False
                btnImport.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as EnabledSaveNCloseButton: a LightGray tint on disable.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledGenerateButton() As Boolean
        Get
            Return blnGenerateEnable
        End Get
        Set(ByVal value As Boolean)
            blnGenerateEnable = value
            If blnGenerateEnable = True Then
                Me.btnGenerate.Enabled = True
            Else
                Me.btnGenerate.Enabled = False
                btnGenerate.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets only Enabled; no tint is applied when disabling.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledCloseButton() As Boolean
        Get
            Return blnCloseEnable
        End Get
        Set(ByVal value As Boolean)
            blnCloseEnable = value
            If blnCloseEnable = True Then
                Me.btnClose.Enabled = True
            Else
                Me.btnClose.Enabled = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Both the strip and its drop-down button are switched together, so each reports the same
    ''' Enabled value. The three Recurring items themselves are not touched.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledRecurringButton() As Boolean
        Get
            Return blnRecurringEnable
        End Get
        Set(ByVal value As Boolean)
            blnRecurringEnable = value
            If blnRecurringEnable = True Then
                Me.ToolStrip.Enabled = True
                ToolStripDropDownButton.Enabled = True
            Else
                Me.ToolStrip.Enabled = False
                ToolStripDropDownButton.Enabled = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sets only Enabled; no tint is applied when disabling.
    ''' </summary>
    <System.ComponentModel.Category("FMerge_Custom")> Public Property EnabledCopyButton() As Boolean
        Get
            Return blnCopyEnable
        End Get
        Set(ByVal value As Boolean)
            blnCopyEnable = value
            If blnCopyEnable = True Then
                Me.btnCopy.Enabled = True
            Else
                Me.btnCopy.Enabled = False
            End If
        End Set
    End Property
#End Region

#Region "Toolbar Buttons"
    ''''Save And Close
    Private Sub btnSaveNClose_Click(ByVal sender As Object) Handles btnSaveNClose.Click
        ' Forwards the click as a parameterless event. RaiseEvent is synchronous, so the host's
        ' handlers finish before this sub returns.
        RaiseEvent ToolBarbtnSaveNClose_Click()
    End Sub
    ''' <summary>
    ''' Focus highlight: LightYellow while the button has focus, reset in Leave. Refresh repaints at
    ''' once instead of waiting for the next paint cycle.
    ''' </summary>
    Private Sub btnSaveNClose_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.Enter
        With btnSaveNClose
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Only a disabled button is touched: its LightGray tint is set again on hover. An enabled
    ''' button keeps whatever color focus gave it.
    ''' </summary>
    Private Sub btnSaveNClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.MouseHover
        With btnSaveNClose
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same disabled-only rule as the hover handler, applied when the mouse leaves.
    ''' </summary>
    Private Sub btnSaveNClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.MouseLeave
        With btnSaveNClose
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Always resets to Transparent, which also clears a LightGray tint if the button was disabled
    ''' while it had focus.
    ''' </summary>
    Private Sub btnSaveNClose_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.Leave
        With btnSaveNClose
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Save And New
    Private Sub btnSaveNNew_Click(ByVal sender As Object) Handles btnSaveNNew.Click
        ' Raises the same event as the hidden SaveNew menu item.
        RaiseEvent ToolBarbtnSaveNNew_Click()
    End Sub
    ''' <summary>
    ''' Reapplies LightGray on hover, only while the button is disabled.
    ''' </summary>
    Private Sub btnSaveNNew_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.MouseHover
        With btnSaveNNew
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Reapplies LightGray when the mouse leaves, only while the button is disabled.
    ''' </summary>
    Private Sub btnSaveNNew_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.MouseLeave
        With btnSaveNNew
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' LightYellow focus highlight, cleared in Leave.
    ''' </summary>
    Private Sub btnSaveNNew_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.Enter
        With btnSaveNNew
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnSaveNNew_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.Leave
        With btnSaveNNew
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Delete
    Private Sub btnDelete_Click(ByVal sender As Object) Handles btnDelete.Click
        ' Raises the same event as the hidden Delete menu item.
        RaiseEvent ToolBarbtnDelete_Click()
    End Sub
    ''' <summary>
    ''' Reapplies LightGray on hover, only while the button is disabled.
    ''' </summary>
    Private Sub btnDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.MouseHover
        With btnDelete
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.MouseLeave
        With btnDelete
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' LightYellow focus highlight, cleared in Leave.
    ''' </summary>
    Private Sub btnDelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Enter
        With btnDelete
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnDelete_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Leave
        With btnDelete
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Up
    Private Sub btnUp_Click(ByVal sender As Object) Handles btnUp.Click
        RaiseEvent ToolBarbtnUp_Click()
    End Sub
    Private Sub btnUp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Enter
        With btnUp
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnUp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Leave
        With btnUp
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Down
    Private Sub btnDown_Click(ByVal sender As Object) Handles btnDown.Click
        RaiseEvent ToolBarbtnDown_Click()
    End Sub
    Private Sub btnDown_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Enter
        With btnDown
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Leave
        With btnDown
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Process
    Private Sub btnProcess_Click(ByVal sender As Object) Handles btnProcess.Click
        RaiseEvent ToolBarbtnProcess_Click()
    End Sub
    ''' <summary>
    ''' Reapplies LightGray on hover, only while the button is disabled.
    ''' </summary>
    Private Sub btnProcess_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.MouseHover
        With btnProcess
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnProcess_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.MouseLeave
        With btnProcess
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    ''' <summary>
    ''' LightYellow focus highlight, cleared in Leave.
    ''' </summary>
    Private Sub btnProcess_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.Enter
        With btnProcess
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnProcess_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.Leave
        With btnProcess
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Print
    Private Sub btnPrint_Click(ByVal sender As Object) Handles btnPrint.Click
        RaiseEvent ToolBarbtnPrint_Click()
    End Sub
    Private Sub btnPrint_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Enter
        With btnPrint
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnPrint_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Leave
        With btnPrint
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Export
    Private Sub btnExport_Click(ByVal sender As Object) Handles btnExport.Click
        RaiseEvent ToolBarbtnExport_Click()
    End Sub
    ''' <summary>
    ''' Reapplies LightGray on hover, only while the button is disabled.
    ''' </summary>
    Private Sub btnExport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.MouseHover
        With btnExport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnExport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.MouseLeave
        With btnExport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnExport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Enter
        With btnExport
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnExport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Leave
        With btnExport
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Import
    Private Sub btnImport_Click(ByVal sender As Object) Handles btnImport.Click
        RaiseEvent ToolBarbtnImport_Click()
    End Sub
    ''' <summary>
    ''' Reapplies LightGray on hover, only while the button is disabled.
    ''' </summary>
    Private Sub btnImport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.MouseHover
        With btnImport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnImport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.MouseLeave
        With btnImport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnImport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Enter
        With btnImport
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnImport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Leave
        With btnImport
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Generate
    Private Sub btnGenerate_Click(ByVal sender As Object) Handles btnGenerate.Click
        RaiseEvent ToolBarbtnGenerate_Click()
    End Sub
    ''' <summary>
    ''' Reapplies LightGray on hover, only while the button is disabled.
    ''' </summary>
    Private Sub btnGenerate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.MouseHover
        With btnGenerate
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnGenerate_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.MouseLeave
        With btnGenerate
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub
    Private Sub btnGenerate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Enter
        With btnGenerate
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnGenerate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Leave
        With btnGenerate
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Close
    Private Sub btnClose_Click(ByVal sender As Object) Handles btnClose.Click
        RaiseEvent ToolBarbtnClose_Click()
    End Sub
    Private Sub btnClose_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Enter
        With btnClose
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnClose_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Leave
        With btnClose
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''''Copy
    Private Sub btnCopy_Click(ByVal sender As Object) Handles btnCopy.Click
        ' Raises the same event as the hidden Copy menu item.
        RaiseEvent ToolBarbtnCopy_Click()
    End Sub
    Private Sub btnCopy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Enter
        With btnCopy
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub
    Private Sub btnCopy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Leave
        With btnCopy
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub
#End Region

#Region "Toolbar Events"
    ''' <summary>
    ''' The events carry no arguments. A handler cannot tell whether a button or its hidden menu
    ''' item raised it.
    ''' </summary>
    Public Event ToolBarbtnSaveNClose_Click()
    Public Event ToolBarbtnSaveNNew_Click()
    Public Event ToolBarbtnDelete_Click()
    Public Event ToolBarbtnUp_Click()
    Public Event ToolBarbtnDown_Click()
    Public Event ToolBarbtnProcess_Click()
    Public Event ToolBarbtnPrint_Click()
    Public Event ToolBarbtnExport_Click()
    Public Event ToolBarbtnImport_Click()
    Public Event ToolBarbtnGenerate_Click()
    Public Event ToolBarbtnClose_Click()
    ''' <summary>
    ''' The hidden menu items carry Ctrl shortcuts set in the designer and raise the same events as
    ''' the buttons. The Show* and Enabled* setters never touch these items. So this event is raised
    ''' even while the matching button is hidden or disabled.
    ''' </summary>
    Private Sub SaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveClose.Click
        RaiseEvent ToolBarbtnSaveNClose_Click()
    End Sub
    Private Sub SaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveNew.Click
        RaiseEvent ToolBarbtnSaveNNew_Click()
    End Sub
    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        RaiseEvent ToolBarbtnDelete_Click()
    End Sub
    Private Sub Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Up.Click
        RaiseEvent ToolBarbtnUp_Click()
    End Sub
    Private Sub Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Down.Click
        RaiseEvent ToolBarbtnDown_Click()
    End Sub
    Private Sub Process_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Process.Click
        RaiseEvent ToolBarbtnProcess_Click()
    End Sub
    Private Sub Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click
        RaiseEvent ToolBarbtnPrint_Click()
    End Sub
    Private Sub Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close.Click
        RaiseEvent ToolBarbtnClose_Click()
    End Sub
    ''' <summary>
    ''' Declared apart from the other toolbar events. It is raised by both btnCopy_Click and
    ''' Copy_Click.
    ''' </summary>
    Public Event ToolBarbtnCopy_Click()
#End Region

#Region "Recurring Events"
    ''' <summary>
    ''' One event per item of the Recurring drop-down: Use, Save and Edit. Like the toolbar events,
    ''' they carry no arguments.
    ''' </summary>
    Public Event UseRecurringMenuItem_Click()
    Public Event SaveRecurringMenuItem_Click()
    Public Event EditRecurringMenuItem_Click()

    ''' <summary>
    ''' Fires only while the menu item can be clicked, which EnabledRecurringButton and
    ''' ShowRecurringMenu control through its strip.
    ''' </summary>
    Private Sub UseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseToolStripMenuItem.Click
        RaiseEvent UseRecurringMenuItem_Click()
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        RaiseEvent SaveRecurringMenuItem_Click()
    End Sub
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        RaiseEvent EditRecurringMenuItem_Click()
    End Sub
#End Region

    ''' <summary>
    ''' Raises the same event as btnCopy, so the host handles the button and the menu item alike.
    ''' </summary>
    Private Sub Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy.Click
        RaiseEvent ToolBarbtnCopy_Click()
    End Sub
End Class

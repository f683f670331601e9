' Loads colour settings from FMerge_theme.xml beside the executable into myTheme and publishes a
' copy to globalModule.ControlTheme. It then recolours forms by walking their control trees and
' setting colours by control type. LoadTheme should run before either ControlTheme overload,
' otherwise they apply the structure's default values. The Form overload hides pnlFormBG during
' the pass, colours the form's direct controls and passes nested children to the Control overload,
' which recurses on itself through deeper levels.
Option Explicit On
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic

Public Class clsLoadTheme

    ''' <summary>
    ''' Holds the values read from the theme row; within this class only TextBackColor, LabelColor,
    ''' PanelColor and Gradient are applied to controls.
    ''' </summary>
    Public Structure ThemeLayout
        Public ThemeName As String
        Public Gradient As LinearGradientMode
        Public TextBackColor As Color
        Public TextBackColor2 As Color
        Public LabelColor As Color
        Public TextFocus As Color
        Public PanelColor As Color
    End Structure

    ''' <summary>
    ''' ThemeLayout is a structure, so Theme returns a copy; change a field by assigning myTheme
    ''' directly or by setting Theme to a whole new value.
    ''' </summary>
    Public myTheme As New ThemeLayout
    Public Sub LoadTheme()

        Dim dt As New DataTable
        Dim fPath As String
        Dim fStream As FileStream
        Dim dsTheme As New DataSet
        Dim oRow As DataRow

        fPath = Application.StartupPath & "\FMerge_theme.xml"
        ' Opened outside the Try, so a missing theme file raises to the caller instead of reaching
        ' the message box.
        fStream = New FileStream(fPath, FileMode.Open)
        Try
            dsTheme.ReadXml(fStream)
            ' Closing here and again in Finally is harmless, and Finally still releases the file
            ' when ReadXml fails.
            fStream.Close()

            ' If the file has no M_MimetiaTheme table, IndexOf gives -1 and the indexer throws,
            ' which the Catch reports; an empty table leaves myTheme unchanged.
            dt = dsTheme.Tables(dsTheme.Tables.IndexOf("M_MimetiaTheme"))

            If dt.Rows.Count > 0 Then

                ' Only the first row counts, read by column position: 0 name, 1 gradient number, 2
                ' to 6 HTML colours. For example "1" maps to LinearGradientMode.Vertical and
                ' "#FFFFFF" to white.
                oRow = dt.Rows(0)
                myTheme.ThemeName = oRow(0).ToString
                myTheme.Gradient = CInt(CStr(oRow(1)))
                myTheme.TextBackColor = ColorTranslator.FromHtml(oRow(2).ToString)
                myTheme.TextBackColor2 = ColorTranslator.FromHtml(oRow(3).ToString)
                myTheme.LabelColor = ColorTranslator.FromHtml(oRow(4).ToString)
                myTheme.TextFocus = ColorTranslator.FromHtml(oRow(5).ToString)
                myTheme.PanelColor = ColorTranslator.FromHtml(oRow(6).ToString)
                ' Structure assignment copies the theme, so later changes to myTheme do not reach
                ' globalModule.ControlTheme until LoadTheme runs again.
                globalModule.ControlTheme = myTheme
                oRow = Nothing

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            fStream.Close()
        End Try
    End Sub

#Region "Function Control Object Theme"
    Public Sub ControlTheme(ByRef inForm As Form, Optional ByVal inCtrl As Control = Nothing)

        Dim pnlMain As FMergeControl.FMerge_Panel
        ' Expects the form's first control to contain a first child; with fewer controls, Item(0)
        ' throws before the Try. A missing pnlFormBG gives Nothing and skips the hide and show.
        pnlMain = CType(inForm.Controls.Item(0).Controls.Item(0).Controls.Item("pnlFormBG"), FMergeControl.FMerge_Panel)
        If Not IsNothing(pnlMain) Then
            ' Stays hidden for the whole pass and is shown again even after a failure, because the
            ' Try below swallows exceptions.
            pnlMain.Visible = False
        End If

        Try
            For Each ctrl As Control In inForm.Controls
                ' Select Case True runs only the first matching branch, so a control deriving from
                ' two listed types gets the earlier one.
                Select Case True
                    Case TypeOf (ctrl) Is DrateTix.FMerge_TextBox
                        Dim TB As DrateTix.FMerge_TextBox
                        TB = CType(ctrl, DrateTix.FMerge_TextBox)
                        TB.BackColor = myTheme.TextBackColor
                        TB.Refresh()
                    Case TypeOf (ctrl) Is DrateTix.FMerge_NumberBox
                        Dim NB As DrateTix.FMerge_NumberBox
                        NB = CType(ctrl, DrateTix.FMerge_NumberBox)
                        NB.BackColor = myTheme.TextBackColor
                        NB.Refresh()
                    Case TypeOf (ctrl) Is CheckBox
                        Dim CB As CheckBox
                        CB = CType(ctrl, CheckBox)
                        CB.BackColor = myTheme.TextBackColor
                        CB.Refresh()
                    Case TypeOf (ctrl) Is DrateTix.FMerge_LookUp
                        Dim LK As DrateTix.FMerge_LookUp
                        LK = CType(ctrl, DrateTix.FMerge_LookUp)
                        LK.BackColor = myTheme.TextBackColor
                        LK.Refresh()
                    Case TypeOf (ctrl) Is FMergeControl.FMerge_Panel
                        Dim pnl As FMergeControl.FMerge_Panel
                        pnl = CType(ctrl, FMergeControl.FMerge_Panel)
                        pnl.GradientMode = myTheme.Gradient
                        pnl.BackColor = myTheme.PanelColor
                        pnl.Refresh()
                    Case TypeOf (ctrl) Is TabControl
                        Dim tbc As TabControl
                        tbc = CType(ctrl, TabControl)
                        tbc.BackColor = myTheme.PanelColor
                        tbc.Refresh()
                    Case TypeOf (ctrl) Is Label
                        Dim lbl As Label
                        lbl = CType(ctrl, Label)
                        lbl.ForeColor = myTheme.LabelColor
                        lbl.Refresh()
                End Select

                If ctrl.Controls.Count > 0 Then
                    ' Any control with children, themed or not, hands them on; because ctrl is
                    ' typed Control, the Control overload is chosen here, not this Form one.
                    ControlTheme(ctrl)
                End If

            Next
        Catch ex As Exception
        End Try

        If Not IsNothing(pnlMain) Then
            pnlMain.Visible = True
        End If

    End Sub
    Public Sub ControlTheme(ByVal inCtrl As Control)

        Dim idx As Integer
        Dim i As Integer

        Try
            ' Walks the children by index and recurses depth first after handling each one.
            For idx = 0 To inCtrl.Controls.Count - 1

                Select Case True
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is DrateTix.FMerge_TextBox
                        Dim TB As DrateTix.FMerge_TextBox
                        TB = CType(inCtrl.Controls.Item(idx), DrateTix.FMerge_TextBox)
                        TB.BackColor = myTheme.TextBackColor
                        TB.Refresh()
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is DrateTix.FMerge_NumberBox
                        Dim NB As DrateTix.FMerge_NumberBox
                        NB = CType(inCtrl.Controls.Item(idx), DrateTix.FMerge_NumberBox)
                        NB.BackColor = myTheme.TextBackColor
                        NB.Refresh()
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is CheckBox
                        Dim CB As CheckBox
                        CB = CType(inCtrl.Controls.Item(idx), CheckBox)
                        CB.BackColor = myTheme.TextBackColor
                        CB.Refresh()
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is DrateTix.FMerge_LookUp
                        Dim LK As DrateTix.FMerge_LookUp
                        LK = CType(inCtrl.Controls.Item(idx), DrateTix.FMerge_LookUp)
                        LK.BackColor = myTheme.TextBackColor
                        LK.Refresh()
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is FMergeControl.FMerge_Panel
                        Dim pnl As FMergeControl.FMerge_Panel
                        pnl = CType(inCtrl.Controls.Item(idx), FMergeControl.FMerge_Panel)
                        pnl.GradientMode = myTheme.Gradient
                        pnl.BackColor = myTheme.PanelColor
                        pnl.Refresh()
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is TabControl
                        Dim tbc As TabControl
                        tbc = CType(inCtrl.Controls.Item(idx), TabControl)
                        tbc.BackColor = myTheme.PanelColor
                        ' TabPage matches none of the cases, so the pages are coloured here; the
                        ' recursion below then themes the controls on each page.
                        i = 0
                        For i = 0 To tbc.TabPages.Count - 1
                            tbc.TabPages.Item(i).BackColor = myTheme.PanelColor
                            tbc.TabPages.Item(i).Refresh()
                        Next

                    Case TypeOf (inCtrl.Controls.Item(idx)) Is TabControl
                        Dim tbc As TabControl
                        tbc = CType(inCtrl.Controls.Item(idx), TabControl)
                        tbc.BackColor = myTheme.PanelColor
                        i = 0
                        For i = 0 To tbc.TabPages.Count - 1
                            tbc.TabPages.Item(i).BackColor = myTheme.PanelColor
                            tbc.TabPages.Item(i).Refresh()
                        Next
                    Case TypeOf (inCtrl.Controls.Item(idx)) Is Label
                        Dim lbl As Label
                        lbl = CType(inCtrl.Controls.Item(idx), Label)
                        lbl.ForeColor = myTheme.LabelColor
                        i = 0
                End Select

                If inCtrl.Controls.Item(idx).Controls.Count > 0 Then
                    ControlTheme(inCtrl.Controls.Item(idx))
                End If
            Next
        Catch ex As Exception
            ' A failure ends the walk of this container's remaining children only; the calling
            ' loop carries on with the next sibling.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reading gives a copy of myTheme; setting replaces it for later ControlTheme calls but does
    ''' not update globalModule.ControlTheme.
    ''' </summary>
    Public Property Theme() As ThemeLayout
        Get
            Return myTheme
        End Get
        Set(ByVal value As ThemeLayout)
            myTheme = value
        End Set
    End Property

End Class

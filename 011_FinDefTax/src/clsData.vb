' Abstract base for the program's data-entry forms: subclasses must supply validate, save, delete,
' initialise and retrieve, and inherit shared helpers for form setup, clearing, closing and access
' checks. The max-length helpers run one query to get a column schema, walk the form's control
' tree recursively, copy each tagged field's MaxLength from the column its Tag names, and then
' retitle the form from M_Menu by the form's Name. The clear helpers reset field values through
' the same kind of walk. The close, navigate and delete helpers ask the user to confirm and return
' the button chosen; the closing ones also dispose the form's entry in mdiMain.plntab and
' decrement mdiMain.iCounter. The access checks look for a matching M_New_GroupAccess row and show
' a message and return False when none is found.
Imports FinDefTax.clsConnection
Imports FMergeControl
Imports DrateTix
Imports VBPowerPack
Imports System.Math

Public MustInherit Class clsData

    ''' <summary>
    ''' Backing field for UserGroupId. Because it is Public Shared, there is one value for the whole
    ''' process, and code can write it directly without going through the property.
    ''' </summary>
    Public Shared intUserGroupId As Integer
    Public Shared Property UserGroupId() As Integer

        Get

            Return intUserGroupId

        End Get

        Set(ByVal value As Integer)

            intUserGroupId = value

        End Set

    End Property
    ''' <summary>
    ''' Backing field for LoginId. Like intUserGroupId it is a single process-wide value that can
    ''' also be assigned directly.
    ''' </summary>
    Public Shared intLoginId As Integer
    Public Shared Property LoginId() As Integer

        Get

            Return intLoginId

        End Get

        Set(ByVal value As Integer)

            intLoginId = value

        End Set

    End Property
    ''' <summary>
    ''' Passes through to globalModule.gLoginName with no setter, so the value only changes where
    ''' globalModule changes it.
    ''' </summary>
    Public Shared ReadOnly Property gLoginName() As String

        Get

            Return globalModule.gLoginName

        End Get

    End Property
    ''' <summary>
    ''' Callers pass Dirty to make the prompt helpers show their message box. With Clean, those
    ''' helpers skip the box and return an unassigned DialogResult, whose value is 0, which is
    ''' DialogResult.None.
    ''' </summary>
    Public Enum Modified
        Clean
        Dirty
    End Enum

    Public Enum FormInitialize
        InitializeStart
        InitializeEnd
    End Enum

    ''' <summary>
    ''' Each concrete form class must implement these five operations. None of them has a body here,
    ''' so clsData itself can never be instantiated.
    ''' </summary>
    Public MustOverride Function gf_Validate() As Boolean

    Public MustOverride Function gf_SaveRecord() As Boolean

    Public MustOverride Function gf_DeleteRecord() As Boolean

    Public MustOverride Function gf_IntializeForm() As Boolean
    Public MustOverride Function gf_RetrieveRecord() As DataSet

    ''' <summary>
    ''' Sets field lengths from a database schema, hides help buttons and retitles the form. The
    ''' nested containers are handed to the private overload, which receives the same DataSet, so
    ''' the query runs only once per form.
    ''' </summary>
    Public Sub gf_SetMaxlength(ByVal inForm As Form, ByVal inTable As String, Optional ByVal inSql As String = Nothing)
        ' This call sits outside the If, so it runs for both branches, including when no table
        ' name is given.
        clsCloseButtonRemove.Disable(inForm)

        ' In VB, a string that is Nothing compares equal to "". An inTable of Nothing therefore
        ' also takes the Else branch, which only hides help buttons and retitles the form.
        If Not inTable = "" Then
            Dim SQLst As String
            ' The same string rule applies here: an empty inSql counts as not given. For example,
            ' inSql = "" with inTable = "M_User" runs the SELECT * on M_User.
            Dim bExist As Boolean = If(inSql = Nothing, False, True)

            If bExist Then
                SQLst = inSql
            Else
                SQLst = "SELECT * FROM " & inTable & " WHERE 1<>2"
            End If

            ' Only Tables(0) of this result is read. Its columns are looked up by each control's
            ' Tag, so every non-empty Tag must name a column in this query. Otherwise Columns.Item
            ' returns Nothing, and reading MaxLength throws out of this method, which has no Try.
            Dim dsData As DataSet = gf_ExecuteDataset(SQLst)

            For Each ctrl As Control In inForm.Controls

                ' A control that has children is treated as a container and its children are
                ' walked, with one exception. A FMerge_TextboxThm with children is still sized as
                ' a field, and its own children are not visited.
                If ctrl.Controls.Count > 0 Then
                    If TypeOf ctrl Is FMergeControl.FMerge_TextboxThm Then
                        ' Tag is an Object. A Tag of Nothing also compares equal to "" here, so
                        ' untagged controls are skipped.
                        If Not ctrl.Tag = "" Then
                            Dim txtbx As FMergeControl.FMerge_TextboxThm = DirectCast(ctrl, FMergeControl.FMerge_TextboxThm)
                            txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                        End If
                    Else
                        gf_SetMaxlength(ctrl, dsData)
                    End If
                Else
                    If Not ctrl.Tag = "" Then
                        ' Select Case True picks the first TypeOf test that matches, so the order
                        ' of these cases decides which branch a control falls into when its type
                        ' satisfies more than one test.
                        Select Case True

                            Case TypeOf ctrl Is FMergeControl.Fmerge_TextBox

                                Dim txtbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                            Case TypeOf ctrl Is MaskedTextBox

                                Dim msktxtbx As MaskedTextBox = DirectCast(ctrl, MaskedTextBox)
                                msktxtbx.MaxLength = dsData.Tables(0).Columns.Item(msktxtbx.Tag).MaxLength

                            Case TypeOf ctrl Is FMergeControl.FMerge_TextboxThm

                                Dim txtbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                            Case TypeOf ctrl Is FMergeControl.FMerge_ComboBox
                                Dim cmbbx As FMergeControl.FMerge_ComboBox = DirectCast(ctrl, FMergeControl.FMerge_ComboBox)
                                cmbbx.MaxLength = dsData.Tables(0).Columns.Item(cmbbx.Tag).Maxlength

                            Case Else
                                If ctrl.Controls.Count > 0 Then
                                    gf_SetMaxlength(ctrl, dsData)
                                End If

                        End Select
                    Else
                        If ctrl.Controls.Count > 0 Then
                            gf_SetMaxlength(ctrl, dsData)
                        End If
                    End If
                End If

                ' This check runs for every top-level control, whether or not it was sized above.
                ' ToolStrips nested deeper are handled by the private overload instead.
                If TypeOf ctrl Is ToolStrip Then
                    Dim rToolStrip As ToolStrip = DirectCast(ctrl, ToolStrip)
                    ' Items(key) returns Nothing when no item has that name. Every ToolStrip
                    ' reached here must therefore carry an item named HelpToolStripButton, or this
                    ' line throws.
                    If rToolStrip.Items("HelpToolStripButton").Visible = True Then
                        rToolStrip.Items("HelpToolStripButton").Visible = False
                    End If
                ElseIf TypeOf ctrl Is FMergeControl.FMerge_ToolStrip Then
                    Dim rToolStrip As ToolStrip = DirectCast(ctrl, ToolStrip)
                    If rToolStrip.Items("HelpToolStripButton").Visible = True Then
                        rToolStrip.Items("HelpToolStripButton").Visible = False
                    End If
                End If
            Next


            ' The two Generate Template captions are left as they are. Every other form takes its
            ' caption from M_Menu. VB's And evaluates both comparisons.
            If inForm.Text <> "Generate Template (Capital Allowance)" And inForm.Text <> "Generate Template (Qualifying and Non Qualifying)" Then
                ' For T_GenerateTemplate, the extra Parent='Tools' filter picks the row filed
                ' under Tools. All other forms match on Code alone.
                If inForm.Name = "T_GenerateTemplate" Then
                    SQLst = "SELECT Description FROM M_Menu WHERE Code= '" & inForm.Name & "' AND Parent='Tools'"
                Else
                    SQLst = "SELECT Description FROM M_Menu WHERE Code= '" & inForm.Name & "'"
                End If

                ' The schema DataSet is disposed before the variable is reused for the caption
                ' query.
                dsData.Dispose()
                dsData = gf_ExecuteDataset(SQLst)

                Dim dt1 As DataTable = dsData.Tables(0)
                ' With no matching row the caption stays as the caller set it. With several
                ' matching rows only the first is used.
                If dt1.Rows.Count > 0 Then
                    inForm.Text = dt1.Rows(0).Item("Description")
                End If

                dt1 = Nothing
            End If
        Else
            ' Without a table, only top-level ToolStrips are checked. There is no recursion and no
            ' FMerge_ToolStrip test in this branch.
            For Each ctrl As Control In inForm.Controls
                If TypeOf ctrl Is ToolStrip Then
                    Dim rToolStrip As ToolStrip = DirectCast(ctrl, ToolStrip)
                    If rToolStrip.Items("HelpToolStripButton").Visible = True Then
                        rToolStrip.Items("HelpToolStripButton").Visible = False
                    End If
                End If
            Next

            Dim SQLst As String

            ' In this branch the Generate Template forms get a fixed help keyword, while the first
            ' branch does nothing for them at all.
            If inForm.Text <> "Generate Template (Capital Allowance)" And inForm.Text <> "Generate Template (Qualifying and Non Qualifying)" Then
                If inForm.Name = "T_GenerateTemplate" Then
                    SQLst = "SELECT Description FROM M_Menu WHERE Code= '" & inForm.Name & "' AND Parent='Tools'"
                Else
                    SQLst = "SELECT Description FROM M_Menu WHERE Code= '" & inForm.Name & "'"
                End If

                Dim dsData As DataSet = gf_ExecuteDataset(SQLst)

                Dim dt1 As DataTable = dsData.Tables(0)
                If dt1.Rows.Count > 0 Then
                    inForm.Text = dt1.Rows(0).Item("Description")
                End If

                dt1 = Nothing
            Else
                ' TrimEnd(" ") leaves this literal unchanged, because it has no trailing space.
                Dim sFormTabName As String = "Generate Template"
                mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, (sFormTabName).TrimEnd(" "))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recursive worker for gf_SetMaxlength. It applies the same sizing rules to a container's
    ''' children and also hides help buttons on ToolStrips at any depth it reaches.
    ''' </summary>
    Private Sub gf_SetMaxlength(ByRef inCtrl As Control, ByRef inDataset As DataSet)

        ' inCtrl is both the ByRef parameter and the loop variable. The child collection is
        ' fetched once, when the loop starts. On return, the caller's variable holds the last
        ' child visited, so code after the caller's recursive call sees that child instead of the
        ' container.
        For Each inCtrl In inCtrl.Controls

            If inCtrl.Controls.Count > 0 Then

                If TypeOf inCtrl Is FMergeControl.FMerge_TextboxThm Then

                    If Not inCtrl.Tag = "" Then
                        Dim txtbx As FMergeControl.FMerge_TextboxThm = DirectCast(inCtrl, FMergeControl.FMerge_TextboxThm)
                        txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                    End If
                Else

                    gf_SetMaxlength(inCtrl, inDataset)

                End If

            Else

                ' Leaf controls are sized only when tagged. The same Tag-must-name-a-column rule
                ' as in the public method applies, and a missing column throws up through every
                ' recursion level to the caller.
                If Not inCtrl.Tag = "" Then

                    Select Case True

                        Case TypeOf inCtrl Is FMergeControl.Fmerge_TextBox

                            Dim txtbx As TextBoxBase = DirectCast(inCtrl, TextBoxBase)
                            txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                        Case TypeOf inCtrl Is FMergeControl.FMerge_TextboxThm

                            Dim txtbx As FMergeControl.FMerge_TextboxThm = DirectCast(inCtrl, FMergeControl.FMerge_TextboxThm)
                            txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                        Case TypeOf inCtrl Is MaskedTextBox

                            Dim msktxtbx As MaskedTextBox = DirectCast(inCtrl, MaskedTextBox)
                            msktxtbx.MaxLength = inDataset.Tables(0).Columns.Item(msktxtbx.Tag).MaxLength

                        Case TypeOf inCtrl Is FMergeControl.FMerge_ComboBox

                            Dim cmbbx As FMergeControl.FMerge_ComboBox = DirectCast(inCtrl, FMergeControl.FMerge_ComboBox)
                            cmbbx.MaxLength = inDataset.Tables(0).Columns.Item(cmbbx.Tag).Maxlength

                        Case Else
                            If inCtrl.Controls.Count > 0 Then
                                gf_SetMaxlength(inCtrl, inDataset)
                            End If
                    End Select
                Else
                    If inCtrl.Controls.Count > 0 Then
                        gf_SetMaxlength(inCtrl, inDataset)
                    End If
                End If

            End If

            ' The same HelpToolStripButton precondition applies to every nested ToolStrip this
            ' walk reaches.
            If TypeOf inCtrl Is ToolStrip Then
                Dim rToolStrip As ToolStrip = DirectCast(inCtrl, ToolStrip)
                If rToolStrip.Items("HelpToolStripButton").Visible = True Then
                    rToolStrip.Items("HelpToolStripButton").Visible = False
                End If
            ElseIf TypeOf inCtrl Is FMergeControl.FMerge_ToolStrip Then
                Dim rToolStrip As ToolStrip = DirectCast(inCtrl, ToolStrip)
                If rToolStrip.Items("HelpToolStripButton").Visible = True Then
                    rToolStrip.Items("HelpToolStripButton").Visible = False
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same walk as gf_SetMaxlength with extra cases for DrateTix text and number boxes;
    ''' it does not touch the close button, and it hides help buttons only when no table name is
    ''' given.
    ''' </summary>
    Public Sub gf_SetMaxlengthVer2(ByVal inForm As Form, ByVal inTable As String, Optional ByVal inSql As String = Nothing)

        ' With an empty or Nothing inTable, only top-level ToolStrips have their help button
        ' hidden and the form is retitled. No field is sized.
        If Not inTable = "" Then
            Dim SQLst As String
            ' An empty inSql is treated as absent, as in gf_SetMaxlength.
            Dim bExist As Boolean = If(inSql = Nothing, False, True)

            If bExist Then
                SQLst = inSql
            Else
                ' WHERE 1=2 is never true, so the query returns the column layout of inTable with
                ' no data rows. WITH (NOLOCK) is a SQL Server hint that reads without taking
                ' shared locks.
                SQLst = "SELECT * FROM " & inTable & " WITH (NOLOCK) WHERE 1=2"
            End If

            Dim dsData As DataSet = gf_ExecuteDataset(SQLst)

            ' Unlike gf_SetMaxlength, this walk never hides help buttons while sizing fields.
            For Each ctrl As Control In inForm.Controls

                If ctrl.Controls.Count > 0 Then
                    If TypeOf ctrl Is FMergeControl.FMerge_TextboxThm Then
                        If Not ctrl.Tag = "" Then
                            Dim txtbx As FMergeControl.FMerge_TextboxThm = DirectCast(ctrl, FMergeControl.FMerge_TextboxThm)
                            txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                        End If
                    Else
                        gf_SetMaxlengthVer2(ctrl, dsData)
                    End If
                Else
                    ' A leaf must be tagged to be handled at all, even the number boxes, whose Tag
                    ' value is then ignored.
                    If Not ctrl.Tag = "" Then
                        Select Case True

                            Case TypeOf ctrl Is FMergeControl.Fmerge_TextBox
                                Dim txtbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                            Case TypeOf ctrl Is DrateTix.FMerge_TextBox
                                Dim txtbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                            ' Both number box types get the fixed MaxLenNumberBox, whatever the
                            ' schema says. Example: a tagged FMerge_NumberBox whose Tag names a
                            ' 50-character column still receives MaxLenNumberBox.
                            Case TypeOf ctrl Is DrateTix.FMerge_NumberBox
                                Dim txtnbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtnbx.MaxLength = MaxLenNumberBox
                            Case TypeOf ctrl Is DrateTix.FMerge_NumberBox_ext
                                Dim txtnbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtnbx.MaxLength = MaxLenNumberBox
                            Case TypeOf ctrl Is MaskedTextBox
                                Dim msktxtbx As MaskedTextBox = DirectCast(ctrl, MaskedTextBox)
                                msktxtbx.MaxLength = dsData.Tables(0).Columns.Item(msktxtbx.Tag).MaxLength
                            Case TypeOf ctrl Is FMergeControl.FMerge_TextboxThm
                                Dim txtbx As TextBoxBase = DirectCast(ctrl, TextBoxBase)
                                txtbx.MaxLength = dsData.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                            Case Else
                                If ctrl.Controls.Count > 0 Then
                                    gf_SetMaxlengthVer2(ctrl, dsData)
                                End If

                        End Select
                    Else
                        If ctrl.Controls.Count > 0 Then
                            gf_SetMaxlengthVer2(ctrl, dsData)
                        End If
                    End If
                End If
            Next

            ' Unlike gf_SetMaxlength, there is no Generate Template exception and no Parent
            ' filter. A form named T_GenerateTemplate takes the first M_Menu row with that Code,
            ' whatever its parent.
            SQLst = "SELECT Description FROM M_Menu WHERE Code= '" & inForm.Name & "'"

            ' The schema DataSet is disposed before the variable is reused for the caption lookup.
            dsData.Dispose()
            dsData = gf_ExecuteDataset(SQLst)

            Dim dt1 As DataTable = dsData.Tables(0)
            If dt1.Rows.Count > 0 Then
                inForm.Text = dt1.Rows(0).Item("Description")
            End If

            dt1 = Nothing
        Else

            ' Only top-level ToolStrips are checked in this branch, and each must have a
            ' HelpToolStripButton item.
            For Each ctrl As Control In inForm.Controls
                If TypeOf ctrl Is ToolStrip Then
                    Dim rToolStrip As ToolStrip = DirectCast(ctrl, ToolStrip)
                    If rToolStrip.Items("HelpToolStripButton").Visible = True Then
                        rToolStrip.Items("HelpToolStripButton").Visible = False
                    End If
                End If
            Next

            ' Retitles the form by Code alone. When no row matches, the existing caption stays.
            Dim SQLst As String = "SELECT Description FROM M_Menu WHERE Code= '" & inForm.Name & "'"

            Dim dsData As DataSet = gf_ExecuteDataset(SQLst)

            Dim dt1 As DataTable = dsData.Tables(0)
            If dt1.Rows.Count > 0 Then
                inForm.Text = dt1.Rows(0).Item("Description")
            End If

            dt1 = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Recursive worker for gf_SetMaxlengthVer2. Each call has its own Try, so an exception, such
    ''' as a Tag naming no column, ends only the loop of the container where it was thrown. The
    ''' calling level then carries on with its next sibling. Nothing is reported.
    ''' </summary>
    Private Sub gf_SetMaxlengthVer2(ByRef inCtrl As Control, ByRef inDataset As DataSet)

        Try

            ' As in gf_SetMaxlength's worker, the ByRef loop variable leaves the caller's variable
            ' pointing at the last child visited.
            For Each inCtrl In inCtrl.Controls

                If inCtrl.Controls.Count > 0 Then
                    If TypeOf inCtrl Is FMergeControl.FMerge_TextboxThm Then

                        If Not inCtrl.Tag = "" Then
                            Dim txtbx As FMergeControl.FMerge_TextboxThm = DirectCast(inCtrl, FMergeControl.FMerge_TextboxThm)
                            txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength
                        End If
                    Else
                        gf_SetMaxlengthVer2(inCtrl, inDataset)

                    End If

                Else

                    If Not inCtrl.Tag = "" Then
                        Select Case True

                            Case TypeOf inCtrl Is FMergeControl.Fmerge_TextBox
                                Dim txtbx As TextBoxBase = DirectCast(inCtrl, TextBoxBase)
                                txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                            Case TypeOf inCtrl Is DrateTix.FMerge_TextBox
                                Dim txtbx As TextBoxBase = DirectCast(inCtrl, TextBoxBase)
                                txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                            Case TypeOf inCtrl Is DrateTix.FMerge_NumberBox
                                Dim txtnbx As TextBoxBase = DirectCast(inCtrl, TextBoxBase)
                                txtnbx.MaxLength = MaxLenNumberBox

                            Case TypeOf inCtrl Is DrateTix.FMerge_NumberBox_ext
                                Dim txtnbx As TextBoxBase = DirectCast(inCtrl, TextBoxBase)
                                txtnbx.MaxLength = MaxLenNumberBox

                            Case TypeOf inCtrl Is FMergeControl.FMerge_TextboxThm
                                Dim txtbx As FMergeControl.FMerge_TextboxThm = DirectCast(inCtrl, FMergeControl.FMerge_TextboxThm)
                                txtbx.MaxLength = inDataset.Tables(0).Columns.Item(txtbx.Tag).MaxLength

                            Case TypeOf inCtrl Is MaskedTextBox
                                Dim msktxtbx As MaskedTextBox = DirectCast(inCtrl, MaskedTextBox)
                                msktxtbx.MaxLength = inDataset.Tables(0).Columns.Item(msktxtbx.Tag).MaxLength

                            Case Else
                                If inCtrl.Controls.Count > 0 Then
                                    gf_SetMaxlengthVer2(inCtrl, inDataset)
                                End If

                        End Select
                    Else
                        If inCtrl.Controls.Count > 0 Then
                            gf_SetMaxlengthVer2(inCtrl, inDataset)
                        End If
                    End If

                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Resets a form's input fields in place: text fields and masked boxes to "", number boxes to
    ''' "0", check boxes to unchecked. Any other control with children is searched recursively.
    ''' Combo boxes and other unlisted field types keep their values.
    ''' </summary>
    Public Sub gf_ClearForm(ByRef inForm As Form)

        For Each ctrl As Control In inForm.Controls

            ' Only controls that match none of the field types are searched for children, so a
            ' matched field's own children are never visited.
            Select Case True

                Case TypeOf ctrl Is FMergeControl.Fmerge_TextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is FMergeControl.FMerge_NumberBox
                    ctrl.Text = "0"
                Case TypeOf ctrl Is MaskedTextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is CheckBox
                    ' The check box is held as Object, so .checked is resolved late, at run time.
                    ' This needs Option Strict Off.
                    Dim obj As Object = DirectCast(ctrl, CheckBox)
                    obj.checked = False

                Case Else
                    If ctrl.Controls.Count > 0 Then
                        ' ctrl is typed Control, so this call resolves to the private Control
                        ' overload below and not back to this Form overload.
                        gf_ClearForm(ctrl)
                    End If

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Recursive worker for gf_ClearForm. Reusing the ByRef parameter as the loop variable leaves
    ''' the caller's variable at the last child visited.
    ''' </summary>
    Private Sub gf_ClearForm(ByRef ctrl As Control)

        For Each ctrl In ctrl.Controls

            Select Case True

                Case TypeOf ctrl Is FMergeControl.Fmerge_TextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is FMergeControl.FMerge_NumberBox
                    ctrl.Text = "0"
                Case TypeOf ctrl Is MaskedTextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is CheckBox
                    Dim obj As Object = DirectCast(ctrl, CheckBox)
                    obj.checked = False
                Case Else
                    If ctrl.Controls.Count > 0 Then
                        gf_ClearForm(ctrl)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Same as gf_ClearForm for DrateTix fields, with lookups emptied as well.
    ''' </summary>
    Public Sub gf_ClearFormVer2(ByRef inForm As Form)

        ' The same reset as gf_ClearForm, but it matches the DrateTix text and number box types
        ' instead of FMergeControl's, so FMergeControl fields are left untouched.
        For Each ctrl As Control In inForm.Controls

            Select Case True

                Case TypeOf ctrl Is DrateTix.FMerge_TextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is DrateTix.FMerge_NumberBox
                    ctrl.Text = "0"
                ' A lookup has its Text emptied through the typed cast. Nothing else about it is
                ' reset here.
                Case TypeOf ctrl Is DrateTix.FMerge_LookUp
                    Dim obj As DrateTix.FMerge_LookUp = DirectCast(ctrl, DrateTix.FMerge_LookUp)
                    obj.Text = ""
                Case TypeOf ctrl Is MaskedTextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is CheckBox
                    Dim obj As Object = DirectCast(ctrl, CheckBox)
                    obj.checked = False

                Case Else
                    If ctrl.Controls.Count > 0 Then
                        gf_ClearFormVer2(ctrl)
                    End If

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Recursive worker for gf_ClearFormVer2, with the same ByRef loop-variable behaviour as the
    ''' other workers.
    ''' </summary>
    Private Sub gf_ClearFormVer2(ByRef ctrl As Control)

        For Each ctrl In ctrl.Controls

            Select Case True

                Case TypeOf ctrl Is DrateTix.FMerge_TextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is DrateTix.FMerge_NumberBox
                    ctrl.Text = "0"
                Case TypeOf ctrl Is DrateTix.FMerge_LookUp
                    Dim obj As DrateTix.FMerge_LookUp = DirectCast(ctrl, DrateTix.FMerge_LookUp)
                    obj.Text = ""
                Case TypeOf ctrl Is MaskedTextBox
                    ctrl.Text = ""
                Case TypeOf ctrl Is CheckBox
                    Dim obj As Object = DirectCast(ctrl, CheckBox)
                    obj.checked = False
                Case Else
                    If ctrl.Controls.Count > 0 Then
                        gf_ClearFormVer2(ctrl)
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Handles closing a form. It first clears the selection on the form's first top-level
    ''' FMerge_TabControl. For a Dirty form it asks Yes/No/Cancel: No tears the form down, Cancel
    ''' keeps it, and Yes is simply returned for the caller to act on. For a Clean form it closes
    ''' without asking. The return value is the button clicked, or None when no box was shown.
    ''' </summary>
    Public Shared Function gf_CloseForm(ByVal inForm As Form, ByVal blnDirty As Modified) As DialogResult
        Dim ctrlTb As TabControl

        ' Only the first matching tab control directly on the form is used. When there is none,
        ' ctrlTb stays Nothing, and the Cancel branch's reselect then fails inside its own empty
        ' Catch.
        For Each ctrl As Control In inForm.Controls
            If TypeOf ctrl Is FMergeControl.FMerge_TabControl Then
                ctrlTb = DirectCast(ctrl, TabControl)
                ' An index of -1 leaves no tab selected. Cancel later sets index 1, the second
                ' tab, not the tab that was selected before. For example, a form left on its
                ' fourth tab comes back on its second.
                ctrlTb.SelectedIndex = -1
                Exit For
            End If
        Next


        Dim dlgResult, dlgresult1 As DialogResult
        Try

            If blnDirty = Modified.Dirty Then
                dlgResult = MessageBox.Show("Save the changes?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                Select Case dlgResult
                    ' No discards the changes. The form is disposed, then its entry in plntab,
                    ' which is the control looked up by the form's Name, as ShowForm does among
                    ' plntab's RadioButtons.
                    Case System.Windows.Forms.DialogResult.No
                        inForm.Dispose()
                        Dim plntab1 As Panel
                        plntab1 = mdiMain.plntab
                        ' When plntab holds no control with this name, this line throws. The outer
                        ' Catch then reports the error, the assignment of the return value is
                        ' skipped, and the function returns None even though No was clicked.
                        plntab1.Controls(inForm.Name).Dispose()
                        plntab1.Refresh()
                        ' The counter is decremented only together with disposing a plntab entry,
                        ' which keeps the two in step.
                        mdiMain.iCounter = mdiMain.iCounter - 1
                        mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, "Welcome to FindeferTax Expenditures")
                    ' Cancel shows and refreshes the form again. Any failure to reselect the tab
                    ' is ignored.
                    Case System.Windows.Forms.DialogResult.Cancel
                        inForm.Show()
                        inForm.Refresh()

                        Try
                            ctrlTb.SelectedIndex = 1
                        Catch ex As Exception

                        End Try

                End Select
            Else
                ' A Clean form is closed without a prompt. The panel cleanup that follows still
                ' runs after the Close call.
                inForm.Close()
                mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, "Welcome to FindeferTax Expenditures")
                Dim plntab1 As Panel
                plntab1 = mdiMain.plntab
                ' Exit For is needed because disposing a child removes it from plntab.Controls.
                ' The indexes then shift, and the upper bound fixed at the start of the loop would
                ' run past the end of the collection.
                For iCtr As Integer = 0 To plntab1.Controls.Count - 1
                    Dim rName As String = plntab1.Controls.Item(iCtr).Name
                    If rName = "VScrollBar1" Then
                        plntab1.Controls.Item(iCtr).Dispose()
                        Exit For
                    End If
                Next
                plntab1 = mdiMain.plntab
                ' The form's plntab entry is removed only when the panel holds at least two
                ' controls and one of them carries the form's Name. Otherwise the panel is left as
                ' it is.
                If plntab1.Controls.Count >= 2 Then
                    If plntab1.Controls(inForm.Name) IsNot Nothing Then
                        plntab1.Controls(inForm.Name).Dispose()
                        plntab1.Refresh()
                        mdiMain.iCounter = mdiMain.iCounter - 1
                    End If
                End If
            End If
            ' On the Clean path dlgResult was never assigned, so None is returned.
            gf_CloseForm = dlgResult
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Prompt-only overload. It touches no form or panel, returns None for Clean, and any exception
    ''' leaves it returning None silently.
    ''' </summary>
    Public Shared Function gf_CloseForm(ByVal blnDirty As Modified) As DialogResult

        Dim dlgResult As DialogResult

        Try
            If blnDirty = Modified.Dirty Then
                dlgResult = MessageBox.Show("Save the changes?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
            End If

            gf_CloseForm = dlgResult
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' A variant of gf_CloseForm. It takes the tab control from inside a BlendPanel and never calls
    ''' Dispose or Close on inForm itself. Only the form's plntab entry is disposed.
    ''' </summary>
    Public Shared Function gf_CloseForm2(ByVal inForm As Form, ByVal blnDirty As Modified) As DialogResult
        Dim ctrlTb As TabControl

        ' The outer loop does not stop at the first BlendPanel. If several contain a TabControl,
        ' ctrlTb ends up as the first TabControl inside the last such panel. Any TabControl type
        ' counts here.
        For Each ctrl1 As Control In inForm.Controls
            If TypeOf ctrl1 Is BlendPanel Then
                Dim ctrl As Control = ctrl1
                For Each ctrl In ctrl.Controls

                    If TypeOf ctrl Is TabControl Then
                        ctrlTb = DirectCast(ctrl, TabControl)
                        Exit For
                    End If
                Next
            End If
        Next

        Dim dlgResult, dlgresult1 As DialogResult

        Try

            ' Unlike gf_CloseForm, the tab selection is not cleared before the prompt.
            If blnDirty = Modified.Dirty Then
                dlgResult = MessageBox.Show("Save the changes?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                Select Case dlgResult
                    ' No disposes only the form's plntab entry. A missing entry throws into the
                    ' outer Catch, and the function then returns None.
                    Case System.Windows.Forms.DialogResult.No

                        Dim plntab1 As Panel
                        plntab1 = mdiMain.plntab
                        plntab1.Controls.Item(inForm.Name).Dispose()
                        plntab1.Refresh()

                        mdiMain.iCounter = mdiMain.iCounter - 1
                        mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, "Welcome to FindeferTax Expenditures")
                    ' Cancel reselects index 1 on the tab control found above and ignores any
                    ' error doing so.
                    Case System.Windows.Forms.DialogResult.Cancel
                        inForm.Show()
                        inForm.Refresh()
                        Try
                            ctrlTb.SelectedIndex = 1
                        Catch ex As Exception

                        End Try

                End Select
            Else

                ' The Clean path does not close the form. It resets the help keyword and does the
                ' same VScrollBar1 and plntab cleanup as gf_CloseForm.
                mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, "Welcome to FindeferTax Expenditures")
                Dim plntab1 As Panel
                plntab1 = mdiMain.plntab

                ' Exit For keeps the loop from indexing past the shrunken collection after the
                ' Dispose.
                For iCtr As Integer = 0 To plntab1.Controls.Count - 1
                    Dim rName As String = plntab1.Controls.Item(iCtr).Name
                    If rName = "VScrollBar1" Then
                        plntab1.Controls.Item(iCtr).Dispose()
                        Exit For
                    End If
                Next

                plntab1 = mdiMain.plntab
                If plntab1.Controls.Count >= 2 Then
                    If plntab1.Controls(inForm.Name) IsNot Nothing Then
                        plntab1.Controls(inForm.Name).Dispose()
                        plntab1.Refresh()
                        mdiMain.iCounter = mdiMain.iCounter - 1
                    End If
                End If

            End If
            ' On the Clean path None is returned, because dlgResult was never assigned.
            gf_CloseForm2 = dlgResult
        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, False)
        End Try

    End Function

    ''' <summary>
    ''' Prompt-only helper for moving between records: Yes/No/Cancel when Dirty, None when Clean.
    ''' Exceptions are swallowed and also give None.
    ''' </summary>
    Public Shared Function gf_NavigateRecord(ByVal blnDirty As Modified) As DialogResult

        Dim dlgResult As DialogResult

        Try
            If blnDirty = Modified.Dirty Then
                dlgResult = MessageBox.Show("Save the changes?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
            End If

            gf_NavigateRecord = dlgResult
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Opens a form by class name inside mdiForm, or brings an open one to the front. Count is an
    ''' output: it is "" when a new form was shown and "1" when one was already open.
    ''' </summary>
    Public Sub ShowForm(ByVal frmName As String, ByVal mdiForm As mdiMain, ByVal frmDisplayName As String, Optional ByRef Count As String = "", Optional ByRef Menu As M_Menu = Nothing)
        Dim di As FMergeControl.FMerge_Panel

        Try

            ' The type name is built as the assembly's simple name, a dot, then frmName. The form
            ' class must therefore sit in a namespace equal to the assembly name, and its class
            ' name must match frmName exactly.
            Dim frm As Form = CType(System.AppDomain.CurrentDomain.CreateInstanceAndUnwrap(mdiForm.GetType().Assembly.GetName().Name, mdiForm.GetType().Assembly.GetName().Name & "." & frmName), Form)
            frm.Tag = frmName
            frm.MdiParent = mdiForm
            Count = ""
            ' An open form is recognised by a RadioButton in plntab whose Name equals frmName.
            ' Assigning the number 1 stores the string "1", because Count is a String.
            For Each rControl As Control In mdiForm.plntab.Controls
                If TypeOf rControl Is RadioButton Then
                    If rControl.Name = frm.Tag Then Count = 1
                End If
            Next
            ' For an open form, every MDI child whose Name equals frmName is activated, and its
            ' caption is copied onto the new instance so the help keyword below matches it.
            If Count <> "" Then
                For dCount As Integer = 0 To mdiForm.MdiChildren.Length - 1
                    If mdiForm.MdiChildren(dCount).Name = frm.Tag Then
                        mdiForm.MdiChildren(dCount).Activate()
                        frm.Text = mdiForm.MdiChildren(dCount).Text
                    End If
                Next
            Else

                Animated.FormOption = Animated.AnimeForm.ShowForm
                If Not (IsNothing(di)) Then
                    di.Visible = False
                End If

                frm.Text = frmDisplayName
                Animated.FormOption = Animated.AnimeForm.HideForm
                ' Setting MaximumSize and MinimumSize both to the current size, and turning off
                ' MaximizeBox, fixes the form at its designed size.
                frm.MaximumSize = New Size(frm.Width, frm.Height)
                frm.MinimumSize = New Size(frm.Width, frm.Height)
                frm.MaximizeBox = False
                frm.StartPosition = FormStartPosition.CenterScreen

                ' Forms named in this list keep their control box with minimise turned off. Every
                ' other form is shown with no control box at all. The match is on the designer
                ' Name of the created form, not on frmName.
                Select Case frm.Name
                    Case "T_AR_Automation_AREntry", _
                         "M_AR_MainCategory", _
                         "M_AR_SubCategory", _
                         "M_AR_BizSource", _
                         "Trx_AR_IndustrialAdjAllowance_Deduct", _
                         "Trx_AR_DefferedTaxAssetsNotRecog", _
                         "M_AR_Profile", _
                         "M_AR_CAClass", _
                         "M_AR_AssetRegister", _
                         "Trx_AR_ExpenditureUnrealizedGain", _
                         "Rpt_AR_CapitalAllowance", _
                         "Trx_AR_Transfer", _
                         "Trx_AR_Disposal", _
                         "Trx_AR_InvestmentTaxAllowance", _
                         "Trx_AR_NonBusinessIncome", _
                         "Trx_AR_HirePurchase", _
                         "M_AR_AccCode", _
                         "Trx_AR_PLBeforeTax", _
                         "Trx_AR_NonDeductExpensesPD", _
                         "Trx_AR_DoubleDeductNonTaxPD", _
                         "Trx_AR_NonDeductExpensesTD", _
                         "Trx_AR_DeferredIncomeTD", _
                         "Trx_AR_Entry", _
                         "M_AR_CAItem", _
                         "Trx_AR_ReinvestmentAllowance", _
                         "M_AR_Location", _
                         "Rpt_AR_QualifyingAndNon", _
                         "Trx_AR_UtilisationCA", _
                         "Rpt_AR_ChargeableIncome", _
                         "Rpt_AR_DeferredTaxationSum", _
                         "Rpt_AR_Schedule0", _
                         "T_AR_Automation_ARItem", _
                         "M_AR_AssetType", _
                         "T_AR_Automation_Mapping", _
                         "T_AR_Automation_TBImport", _
                         "Rpt_AR_AdditionAdjET", _
                         "M_AR_Department", _
                         "Trx_AR_GroupRelief", _
                         "Trx_AR_IndustrialAdjustmentAllowance", _
                         "Trx_AR_CAEntry", _
                         "Trx_AR_BusinessLoss", _
                         "Trx_AR_PaymentCurrentTax", _
                         "Trx_AR_EquityComponent", _
                         "Rpt_AR_TaxationSummary", _
                         "Rpt_AR_EquityMovement", _
                         "Trx_AR_FLPayment_Entry", _
                         "Trx_AR_ComputeDepn", _
                         "Trx_AR_FLEntry", _
                         "Rpt_AR_FinanceLeaseCreditor", _
                         "Rpt_AR_DepnETReport", _
                         "Rpt_AR_BalancingAllowanceCharges", _
                         "Trx_AR_PioneerLoss", _
                         "Trx_AR_ExemPioneerIn", _
                         "Trx_AR_TransferCA", _
                         "Rpt_AR_TransferCA", _
                         "Trx_AR_UnderOverProvDeferTax", _
                         "Rpt_AR_J2StatutoryIncET", _
                         "Rpt_AR_JStatutoryIncET", _
                         "Rpt_AR_NonBizIncET", _
                         "M_User", _
                         "Rpt_AR_CurrentTaxationLiabilities", _
                         "Rpt_AR_EquityMovementDetailsSummary", _
                         "M_UserGroup", _
                         "M_GroupAccess", _
                         "M_UserUtility", _
                         "Rpt_Reports_AuditTrial", _
                         "Trx_AR_UnderOverProvCurrentTax", _
                         "Rpt_AR_QualiNetCarryingET", _
                         "Rpt_AR_FLDispET", _
                         "Trx_AR_CurrentTax_LiabilitiesAsset_Open", _
                         "Rpt_Reports_AuditTrial_GroupFile", _
                         "Trx_AR_InvestmentTaxAllowance_Deduct", _
                         "Trx_AR_ReinvestmentAllowance_Deduct", _
                         "T_AR_FormatTB", _
                         "T_AR_BatchDeleteAssetRegister", _
                         "T_AR_BatchDeleteCAItem"
                        frm.MinimizeBox = False
                        frm.ControlBox = True

                    Case Else
                        frm.ControlBox = False
                End Select
                frm.Show()
            End If
            ' Both Generate Template captions leave the help keyword unchanged. Any other caption
            ' becomes the keyword, with trailing spaces trimmed.
            If Not (frm.Text = "Generate Template (Capital Allowance)" Or frm.Text = "Generate Template (Qualifying and Non Qualifying)") Then
                mdiMain.FinDeferHelp.SetHelpKeyword(mdiMain, (frm.Text).TrimEnd(" "))
            End If
            ' When the form was already open, the freshly created instance is never shown, so it
            ' is disposed here.
            If Count <> "" Then frm.Dispose()
        Catch ex As Exception
            ' Any failure, including a class name the reflection call cannot create, is shown as
            ' the full exception text.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows an already-created form as an MDI child and activates it. Unless the form is named
    ''' M_Menu, it is sized from the main window, so its Tag always equals its Name.
    ''' </summary>
    Public Shared Sub ShowForm(ByVal frmName As Form, ByVal mdiForm As mdiMain)

        frmName.Tag = frmName.Name
        frmName.MdiParent = mdiForm
        If frmName.Name <> "M_Menu" Then
            ' Size comes from mdiMain's Height, Width and MenuStrip. For example, a main window
            ' 1024 wide and 768 tall with a 24-pixel menu strip gives a form 924 wide and 674
            ' tall.
            frmName.Height = mdiMain.Height - mdiMain.MenuStrip.Height - 70
            frmName.Width = mdiMain.Width - 100
        End If
        frmName.MaximizeBox = False

        frmName.Show()
        ' StartPosition is read only when a form is first shown. Set after Show, it has no effect
        ' on this showing.
        frmName.StartPosition = FormStartPosition.Manual
        frmName.Activate()

    End Sub

    'Delete record.
    Public Shared Function gf_DeleteInfo(ByVal blnDirty As Modified, Optional ByVal bDeleteDb As Boolean = False) As DialogResult

        ' The result stays None unless a box is actually shown.
        Dim dlgResult As DialogResult

        Try

            'Confirm to delete.
            If bDeleteDb = False Then
                ' bDeleteDb only chooses between the record wording and the company wording.
                ' Either way the box appears only for Dirty.
                If blnDirty = Modified.Dirty Then
                    dlgResult = MessageBox.Show("Do you want to delete this information?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                End If
            Else
                If blnDirty = Modified.Dirty Then
                    dlgResult = MessageBox.Show("Are you sure you want to delete this company ?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)
                End If
            End If
            gf_DeleteInfo = dlgResult
        Catch ex As Exception

        End Try

    End Function

    'Delete record.
    Public Shared Function gf_DeleteTrans(ByVal blnDirty As Modified) As DialogResult

        ' Stays None for Clean. Errors are swallowed and return None too.
        Dim dlgResult As DialogResult

        Try
            Dim strMessage As String
            ' Only Dirty shows the Yes/No/Cancel confirmation.
            If blnDirty = Modified.Dirty Then

                strMessage = "Do you want to delete this transaction record?"
                'Confirm to delete.
                dlgResult = MessageBox.Show(strMessage, "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Asterisk)

            End If

            gf_DeleteTrans = dlgResult
        Catch ex As Exception

        End Try

    End Function

    'Check record.
    Public Shared Function gf_CheckInfo(ByVal blnDirty As Modified) As DialogResult

        ' The result is OK when the message was shown and None otherwise. Here Dirty only switches
        ' the message on.
        Dim dlgResult As DialogResult

        Try

            ' The box has a single OK button, so OK is the only result it can give.
            If blnDirty = Modified.Dirty Then
                dlgResult = MessageBox.Show("New record,unable to delete.", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            gf_CheckInfo = dlgResult
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Always shows the reminder, without any condition, and returns the OK from its single-button
    ''' box.
    ''' </summary>
    Public Shared Function gf_ListingReportProcess() As DialogResult

        Try

            Dim dlgResult As DialogResult

            ' An error in showing the box leaves the function returning None.
            dlgResult = MessageBox.Show("Please select the report.", "", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            gf_ListingReportProcess = dlgResult

        Catch ex As Exception

        End Try

    End Function

    'Kick out
    Public Shared Function gf_KickOutUserInfo(ByRef sUser As String) As DialogResult

        ' sUser is passed ByRef but only read. It appears twice in the message.
        Dim msg As String

        msg = sUser & " is currently logged in. if you kick out " & sUser & ", he/she could lose unsaved works " & vbCrLf & "  " & vbCrLf & "Do you sure you to want to continue?  Click Cancel to exit."

        ' Returns OK or Cancel for the caller to act on. Nothing here logs anyone out.
        gf_KickOutUserInfo = MessageBox.Show(msg, "", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk)

    End Function

    ''' <summary>
    ''' Returns True when the group has any of the four rights on sCode. It returns False after
    ''' showing a message when no such row exists, choosing the report or view wording by bIsReport,
    ''' and also False after reporting an exception.
    ''' </summary>
    Public Shared Function gf_ValidateAllowViewForm(ByRef sCode As String, ByRef sGroupId As String, ByRef bIsReport As Boolean) As Boolean
        Dim strSQL As String
        Dim dsRecord As New DataSet

        Try

            ' The result starts at True, so a result with no tables also allows access.
            gf_ValidateAllowViewForm = True

            ' Each single quote in the two inputs is doubled before they are placed in the
            ' literal. For example, a code A'B becomes 'A''B' in the SQL text.
            strSQL = "SELECT * " & _
                        "FROM M_New_GroupAccess WITH (NOLOCK) " & _
                        "WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' " & _
                        "AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' " & _
                        "AND       (GA_Save = 1 OR GA_Process = 1 OR GA_Delete = 1 OR GA_View = 1)"

            ' The rows themselves are never read. Only whether any row came back matters.
            dsRecord = gf_ExecuteDataset(strSQL)

            With dsRecord

                If .Tables.Count > 0 Then

                    With .Tables(0)

                        If .Rows.Count = 0 Then ' If not a user

                            If (Not bIsReport) Then
                                gclsError.gf_ErrorHandler("UserViewPrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                            Else
                                gclsError.gf_ErrorHandler("UserReportPrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)
                            End If

                            gf_ValidateAllowViewForm = False

                        End If

                    End With

                End If

            End With

        Catch exp As Exception
            ' A failed query is reported, and access is then refused.
            gclsError.gf_ErrorHandler(exp, True)
            gf_ValidateAllowViewForm = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' The same pattern as gf_ValidateAllowViewForm, but only a row with GA_Save = 1 grants access.
    ''' </summary>
    Public Shared Function gf_ValidateAllowSaveForm(ByRef sCode As String, ByRef sGroupId As String) As Boolean
        Dim strSQL As String
        Dim dsRecord As New DataSet

        Try

            gf_ValidateAllowSaveForm = True

            ' The quote doubling works as in the view check. No rows means False, with the
            ' save-privilege message.
            strSQL = "SELECT * " & _
                        "FROM M_New_GroupAccess WITH (NOLOCK) " & _
                        "WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' " & _
                        "AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' " & _
                        "AND GA_Save = 1"

            dsRecord = gf_ExecuteDataset(strSQL)

            With dsRecord

                If .Tables.Count > 0 Then

                    With .Tables(0)

                        If .Rows.Count = 0 Then ' If not a user

                            gclsError.gf_ErrorHandler("UserSavePrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)

                            gf_ValidateAllowSaveForm = False

                        End If

                    End With

                End If

            End With

        Catch exp As Exception
            gclsError.gf_ErrorHandler(exp, True)
            gf_ValidateAllowSaveForm = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' The same pattern, granting access only when a matching row has GA_Delete = 1.
    ''' </summary>
    Public Shared Function gf_ValidateAllowDeleteForm(ByRef sCode As String, ByRef sGroupId As String) As Boolean
        Dim strSQL As String
        Dim dsRecord As New DataSet

        Try

            gf_ValidateAllowDeleteForm = True

            ' A row with only the view, save or process flag set still fails this check.
            strSQL = "SELECT * " & _
                        "FROM M_New_GroupAccess WITH (NOLOCK) " & _
                        "WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' " & _
                        "AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' " & _
                        "AND GA_Delete = 1"

            dsRecord = gf_ExecuteDataset(strSQL)

            With dsRecord

                If .Tables.Count > 0 Then

                    With .Tables(0)

                        If .Rows.Count = 0 Then ' If not a user

                            gclsError.gf_ErrorHandler("UserDeletePrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)

                            gf_ValidateAllowDeleteForm = False

                        End If

                    End With

                End If

            End With

        Catch exp As Exception
            gclsError.gf_ErrorHandler(exp, True)
            gf_ValidateAllowDeleteForm = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' The same pattern, granting access only when a matching row has GA_Process = 1.
    ''' </summary>
    Public Shared Function gf_ValidateAllowProcessForm(ByRef sCode As String, ByRef sGroupId As String) As Boolean
        Dim strSQL As String
        Dim dsRecord As New DataSet

        Try

            gf_ValidateAllowProcessForm = True

            ' No matching row leads to the process-privilege message and False. A query error also
            ' gives False.
            strSQL = "SELECT * " & _
                        "FROM M_New_GroupAccess WITH (NOLOCK) " & _
                        "WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' " & _
                        "AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' " & _
                        "AND GA_Process = 1"

            dsRecord = gf_ExecuteDataset(strSQL)

            With dsRecord

                If .Tables.Count > 0 Then

                    With .Tables(0)

                        If .Rows.Count = 0 Then ' If not a user

                            gclsError.gf_ErrorHandler("UserProcessPrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)

                            gf_ValidateAllowProcessForm = False

                        End If

                    End With

                End If

            End With

        Catch exp As Exception
            gclsError.gf_ErrorHandler(exp, True)
            gf_ValidateAllowProcessForm = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Requires GA_View = 1 alone. Unlike gf_ValidateAllowViewForm, a row with only save, delete or
    ''' process rights does not pass.
    ''' </summary>
    Public Shared Function gf_ValidateViewOnlyForm(ByRef sCode As String, ByRef sGroupId As String) As Boolean
        Dim strSQL As String
        Dim dsRecord As New DataSet

        Try

            gf_ValidateViewOnlyForm = True

            strSQL = "SELECT * " & _
                        "FROM M_New_GroupAccess WITH (NOLOCK) " & _
                        "WHERE Fin_UserGroupCode = '" & Replace(sGroupId, "'", "''") & "' " & _
                        "AND UserPrivilege_DetailCode = '" & Replace(sCode, "'", "''") & "' " & _
                        "AND GA_View = 1"

            dsRecord = gf_ExecuteDataset(strSQL)

            With dsRecord

                If .Tables.Count > 0 Then

                    With .Tables(0)

                        If .Rows.Count = 0 Then ' If not a user

                            ' This check shows the report-privilege message key, not the view one.
                            gclsError.gf_ErrorHandler("UserReportPrivilege", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, True)

                            gf_ValidateViewOnlyForm = False

                        End If

                    End With

                End If

            End With

        Catch exp As Exception
            gclsError.gf_ErrorHandler(exp, True)
            gf_ValidateViewOnlyForm = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Sets or clears the year-end flag in M_SystemSetting. Any error is swallowed, so the caller
    ''' cannot tell whether the update took place.
    ''' </summary>
    Public Sub gs_UpdateM_SystemSetting(ByRef bYearEndStart As Boolean)

        Dim sSQL As String

        Try
            sSQL = ""

            ' True marks year-end as started for the company held in gCompanyID. False resets the
            ' flag to 0 and the company id to '0'.
            If bYearEndStart = True Then

                ' The statement has no WHERE clause, so every row of M_SystemSetting is updated.
                sSQL = "UPDATE M_SystemSetting SET Fin_YearEnd = 1, Fin_YearEndCompID = '" & Replace(gCompanyID, "'", "''") & "'"

            Else

                sSQL = "UPDATE M_SystemSetting SET Fin_YearEnd = 0, Fin_YearEndCompID = '0'"

            End If

            ' The UPDATE is sent through gf_ExecuteDataset, and its result is not used.
            clsConnection.gf_ExecuteDataset(sSQL)

        Catch ex As Exception

        End Try
    End Sub

End Class

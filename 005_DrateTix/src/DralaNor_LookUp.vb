' Provides a text box with a look-up button that fills a reusable grid form, frmLookUpDGV, from
' SQL Server and writes the chosen value back into the box. Opening the list by button, F2,
' Ctrl+Down or double-click runs SqlClientQuerry, which loads frmLookUpDGV.dsetQuerry from SQL
' text or a stored procedure, checks that the ReturnValue column exists, numbers rows in a RowNo
' column and can add star images. PageNumber then filters by the typed text and sets up paging
' before the dialog opens. Validating, ReturnID and the Text setter match the box text against the
' ReturnValue column and keep the matched rows in frmLookUpDGV.drHidden, which Text(column) and
' DataRow read. The shared blnStop flag lets any step stop the rest of the chain, and each caller
' clears it again.
Imports System.Data.SqlClient
Imports DrateTix.FMerge_LookUpDGV
Imports DrateTix.clsError
Imports System.ComponentModel
Imports System.Reflection
Imports System.CodeDom.Compiler

''' <summary>
''' The custom toolbox filter and ToolboxItem(True) let the designer offer this control in toolboxes
''' that use the DralaNorControlV2Components filter.
''' </summary>
<ToolboxItemFilter("DralaNorControlV2Components", ToolboxItemFilterType.Custom), ToolboxItemAttribute(True)> _
Public Class FMerge_LookUp

  ''' <summary>
  ''' Kept as a string: KeyPress turns an empty value into 0 and converts it with CInt, and Nothing
  ''' switches the length check off.
  ''' </summary>
  Dim strMaxLength As String
  Dim intLength As Integer
  Dim intDecimalPoint As Integer
  ''' <summary>
  ''' Rows per page. Zero counts as unset: the button click replaces it with 5000, and PageNumber
  ''' skips the page count while it is zero.
  ''' </summary>
  Dim intRows As Integer
  Dim strLabelText As String
  Dim strAssembly As String
  Dim strFrmName As String
  Dim strSetQuerry As String
  Dim strWhereClause As String
  Dim strConnStr As String
  ''' <summary>
  ''' Column name used both to match the typed text and to read the value back. checkReturnValue
  ''' stops the query when the result set lacks this column.
  ''' </summary>
  Dim strReturnValue As String
  Dim bIncludeID As Boolean
  Dim strIncludeField As String
  Dim strRankingField As String
  ''' <summary>
  ''' Set by the query, paging, validation and add-form steps to tell their callers to stop. Callers
  ''' reset it so the next run starts clear.
  ''' </summary>
  Public blnStop As Boolean = False
  ''' <summary>
  ''' One instance is reused for every opening, so its dataset, drHidden and paging state carry over
  ''' between openings and are what Text(column) and DataRow read.
  ''' </summary>
  Public frmLookUpDGV As New FMerge_LookUpDGV
  Dim intFrmWidth As Integer
  Dim gclsError As New clsError
  Dim strOrderBy As String
  Dim intData As Integer
  Dim intQuerry As Integer
  ''' <summary>
  ''' Filled through SQLParam and passed only to the stored-procedure path.
  ''' </summary>
  Public Param() As SqlClient.SqlParameter
  ''' <summary>
  ''' When False, SqlClientQuerry binds the whole table to the grid without filtering or paging.
  ''' ReturnID clears it around its own query.
  ''' </summary>
  Public bLoadForm As Boolean = True
  ''' <summary>
  ''' Backs AllowTextValidating. It gates the lookup in the Text setter, the messages in
  ''' SqlClientQuerry and PageNumber, and the match check in Validating.
  ''' </summary>
  Dim btextValidating As Boolean = True
  ''' <summary>
  ''' True only while the button click prepares the list. It is copied to the form before and after
  ''' preparation.
  ''' </summary>
  Public blnIsBtnClick As Boolean = False
  Dim BackColour As Color = Color.White
  ''' <summary>
  ''' VB statements that ProcessCommand compiles at run time and runs against the grid each time the
  ''' list opens.
  ''' </summary>
  Dim strLookupDataBinding As String

  Public Enum intQuerryType
    Querry = 0
    StoredProcedures
  End Enum

  Public Enum intDataType
    [String] = 0
    [Integer] = 1
    [Decimal] = 2
  End Enum

  ''' <summary>
  ''' Number of digits KeyPress allows after the decimal point when DataType is Decimal.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property DecimalPoint() As Integer
    Get
      Return intDecimalPoint
    End Get
    Set(ByVal Value As Integer)
      intDecimalPoint = Value
    End Set
  End Property

  ''' <summary>
  ''' Nothing disables the length limit. An empty value becomes 0, after which every key except
  ''' Backspace is refused unless text is selected.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("5")> Public Property [MaxLength]() As String
    Get
      Return strMaxLength
    End Get
    Set(ByVal Value As String)
      strMaxLength = Value
    End Set
  End Property

  ''' <summary>
  ''' SQL text when QuerryType is Querry, or the procedure name when it is StoredProcedures. The
  ''' button click does nothing while it is Nothing.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [SetQuerry]() As String
    Get
      Return strSetQuerry
    End Get
    Set(ByVal Value As String)
      strSetQuerry = Value
    End Set
  End Property

  ''' <summary>
  ''' With IncludeID off the getter returns the trimmed box text. With IncludeID on it returns the
  ''' ReturnValue column of the held row, which is Nothing when no row is held.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Overloads Property [Text]() As String
    Get
      If bIncludeID = False Then
        Return txtLookUp.Text.Trim
      Else
        Return Me.Text(Me.ReturnValue)
      End If
    End Get
    Set(value As String)
      Me.txtLookUp.Text = value
      ' The lookup runs only when validation is on and no row is held yet, so setting Text after a
      ' selection keeps the chosen row.
      If btextValidating Then
        If frmLookUpDGV.drHidden Is Nothing Then
          Me.ReturnID(value, strReturnValue)
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Looks up value in Column of a freshly queried table and puts the ReturnValue of the first
  ''' match, ordered by RowNo, into the box. DBNull, "" and "0" clear the box and return "".
  ''' </summary>
  Public Function ReturnID(value As String, ByVal Column As String) As String
    Dim sReturn As String = ""
    If (value Is DBNull.Value Or value = "" Or value = "0") Then
      sReturn = ""
      Me.txtLookUp.Text = sReturn
      Return sReturn
    Else
      ' With bLoadForm False the query binds the whole table instead of paging by the box text,
      ' and it is switched back on afterwards.
      bLoadForm = False
      Call SqlClientQuerry()
      bLoadForm = True
      If btextValidating Then
        Try
          With frmLookUpDGV
            ' Quotes are doubled, so O'Neil becomes 'O''Neil' in the filter. With no match, index
            ' 0 throws and the Catch returns "" without touching the box.
            .drWithText = .dsetQuerry.Tables(0).Select("" & Column & " = '" & value.Replace("'", "''") & "'", "RowNo")
            ' A DBNull ReturnValue leaves sReturn empty and the held rows unchanged, so the box is
            ' cleared.
            If .drWithText(0)("" & strReturnValue & "") Is DBNull.Value Then
            Else
              sReturn = .drWithText(0)("" & strReturnValue & "")
              ' The matched rows become the held rows that Text(column) and DataRow expose.
              .drHidden = .drWithText
            End If
          End With
          Me.txtLookUp.Text = sReturn
          bLoadForm = True
          Return sReturn
        Catch ex As Exception
          sReturn = ""
          Return sReturn
        End Try
      Else
        ' With validation off, value comes back unchanged even though the query has already run.
        Return value
      End If
    End If
  End Function

  ''' <summary>
  ''' Reads one column of the first held row. It gives Nothing when no row is held, the array is
  ''' empty, the cell is DBNull or the box is blank, and errors such as an unknown column are
  ''' swallowed with the same result.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Overloads ReadOnly Property Text(ByVal strColumnName As String) As String
    Get
      Try
        If frmLookUpDGV.drHidden Is Nothing Then
          Text = Nothing
          Exit Property
        Else
          If frmLookUpDGV.drHidden.Length > 0 Then
            If Not frmLookUpDGV.drHidden(0).IsNull(strColumnName) Then
              If Me.txtLookUp.Text.Trim > "" Then
                Text = frmLookUpDGV.drHidden(0)(strColumnName)
              End If
            Else
              Text = Nothing
            End If
          Else
            Text = Nothing
          End If
        End If
      Catch ex As Exception
      End Try
    End Get
  End Property

  ''' <summary>
  ''' Hands out the held rows directly. The value is Nothing until a lookup or selection has matched
  ''' something.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("DataRow")> _
  Public ReadOnly Property DataRow() As DataRow()
    Get
      Return frmLookUpDGV.drHidden
    End Get
  End Property

  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [WhereClause]() As String
    Get
      Return strWhereClause
    End Get
    Set(ByVal Value As String)
      strWhereClause = Value
    End Set
  End Property

  ''' <summary>
  ''' When True, Text reads the ReturnValue column of the held row, and a selection from the list is
  ''' prefixed with the IncludeField value.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("Boolean")> Public Property [IncludeID]() As Boolean
    Get
      Return bIncludeID
    End Get
    Set(ByVal Value As Boolean)
      bIncludeID = Value
    End Set
  End Property

  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [IncludeField]() As String
    Get
      Return strIncludeField
    End Get
    Set(ByVal Value As String)
      strIncludeField = Value
    End Set
  End Property

  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [ConnectionString]() As String
    Get
      Return strConnStr
    End Get
    Set(ByVal Value As String)
      strConnStr = Value
    End Set
  End Property

  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [ReturnValue]() As String
    Get
      Return strReturnValue
    End Get
    Set(ByVal Value As String)
      strReturnValue = Value
    End Set
  End Property

  ''' <summary>
  ''' Numeric column whose value picks a star image. When set, a Ranks image column is added, and
  ''' width fitting gives spare width to the column before the last.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [StarRankingField]() As String
    Get
      Return strRankingField
    End Get
    Set(ByVal Value As String)
      strRankingField = Value
    End Set
  End Property

  ''' <summary>
  ''' Zero counts as unset, and the button click then uses 5000.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("10"), Description("Set the display rows per page.")> _
  Public Property [RowsPerPage]() As Integer
    Get
      Return intRows
    End Get
    Set(ByVal Value As Integer)
      intRows = Value
    End Set
  End Property

  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [OrderBy]() As String
    Get
      Return strOrderBy
    End Get
    Set(ByVal Value As String)
      strOrderBy = Value
    End Set
  End Property

  ''' <summary>
  ''' Integer and Decimal restrict keystrokes in KeyPress and right-align the text when the handle
  ''' is created.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property DataType() As intDataType
    Get
      Return intData
    End Get
    Set(ByVal Value As intDataType)
      intData = Value
    End Set
  End Property

  ''' <summary>
  ''' Appended once to the list form's add label, and only when not already contained in it.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [AddFormDescription]() As String
    Get
      Return strLabelText
    End Get
    Set(ByVal Value As String)
      strLabelText = Value
    End Set
  End Property

  ''' <summary>
  ''' Together with assemblyName, names the form getForm creates, as the type
  ''' assemblyName.AddFormName.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [AddFormName]() As String
    Get
      Return strFrmName
    End Get
    Set(ByVal Value As String)
      strFrmName = Value
    End Set
  End Property

  ''' <summary>
  ''' A non-empty value shows the add label and turns the no-data cases into an offer to open the
  ''' add form.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), DefaultValue("String")> Public Property [assemblyName]() As String
    Get
      Return strAssembly
    End Get
    Set(ByVal Value As String)
      strAssembly = Value
    End Set
  End Property

  <CategoryAttribute("DralaNor_Custom")> Public Property QuerryType() As intQuerryType
    Get
      Return intQuerry
    End Get
    Set(ByVal Value As intQuerryType)
      intQuerry = Value
    End Set
  End Property

  ''' <summary>
  ''' Pushed to the text box straight away. In design mode the control is invalidated so the
  ''' designer repaints it.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom"), _
   DefaultValue(GetType(Color), "White")> _
  Public Property TextboxBackColor() As Color
    Get
      Return Me.BackColour
    End Get
    Set(ByVal Value As Color)
      Me.BackColour = Value
      txtLookUp.BackColor = Me.BackColour
      If Me.DesignMode Then Me.Invalidate()
    End Set
  End Property

  ''' <summary>
  ''' Each call replaces the stored parameter list. Only the stored-procedure path uses it.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom")> Public Sub SQLParam(ByVal ParamArray commandParameters() As SqlClient.SqlParameter)
    Param = commandParameters
  End Sub

  <CategoryAttribute("DralaNor_Custom"), DefaultValue("True")> Public Property [AllowTextValidating]() As Boolean
    Get
      Return Me.btextValidating
    End Get
    Set(ByVal Value As Boolean)
      btextValidating = Value
    End Set
  End Property

  ''' <summary>
  ''' The text must end with a line break, because it is joined directly in front of End Function in
  ''' ProcessCommand. Only System is imported there, so other namespaces need full names.
  ''' </summary>
  <CategoryAttribute("DralaNor_Custom")> Public Property [LookupDataBinding]() As String
    Get
      Return Me.strLookupDataBinding
    End Get
    Set(ByVal Value As String)
      Me.strLookupDataBinding = Value
    End Set
  End Property

  ''' <summary>
  ''' Runs on Load.
  ''' </summary>
  Private Sub Main()
    'initialize resource manager to combine resource files
    resourcesError.InitializeResources()
  End Sub

  '*****************************************************************************
  ' Event & return value
  '*****************************************************************************
  Public Event LookUp_Click()

  ''' <summary>
  ''' Also called with Nothing arguments from the F2 and Ctrl+Down keys and from a double-click in
  ''' the box. It queries, positions and sizes the list, marks the current value, shows the list
  ''' modally and writes the choice back.
  ''' </summary>
  Public Sub btnLookUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookUp.Click
    Try
      'Form postion
      Dim intRowsHeight As Integer
      Dim intRowsWidth As Integer
      Dim intX As Integer
      Dim intY As Integer
      Dim intdatarowNo As Integer

      '*****************************************************************************
      ' Query Defined.
      ' Allow programmer to define default set of Query and Where Clause.
      '*****************************************************************************
      If strConnStr Is Nothing Then Exit Sub
      If strSetQuerry Is Nothing Then Exit Sub
      ' Comparing an Integer with Nothing tests for zero.
      If intRows = Nothing Then intRows = 5000

      'Clear up dsetQuerry in case it contains previous records
      frmLookUpDGV.dsetQuerry = Nothing

      'find out the parent form height and width
      If Not Me.ParentForm Is Nothing Then
        intRowsHeight = Me.ParentForm.Height
        intRowsWidth = Me.ParentForm.Width
        intX = Me.Parent.Left
      Else
        intRowsHeight = Me.Height + 100
        intRowsWidth = Me.Width
        intX = Me.Left
      End If
      With Me.frmLookUpDGV
        ' Raised only while the form is being prepared, and lowered again just before ShowDialog.
        blnIsBtnClick = True
        .blnIsBtnClick = blnIsBtnClick
        ' The Tag is read again after the dialog to learn how the list was closed. Any value other
        ' than the two checked below leaves Text alone.
        .Tag = "Activate"
        'Populate the Select Querry form 
        Call SqlClientQuerry()
        'to ensure where text has given parameters
        If blnStop Then
          blnStop = False
          Exit Sub
        End If
        .strColumnName = Me.strReturnValue
        'When the control has no Y location, count the form Y against the parent.
        If Me.Location.Y = 0 Then
          intY = Me.Parent.Location.Y - Me.Parent.Height + 1
        Else
          intY = Me.Location.Y - Me.Height
        End If
        If Me.Location.Y = 0 Then
          intdatarowNo = Me.Parent.Location.Y - 15 + .Height
        Else
          intdatarowNo = Me.Location.Y - 15 + .Height
        End If
        ' Checks whether the list fits below with a 300-pixel margin above the bottom of the
        ' working area. With a 1040-pixel area the sum must stay under 740.
        If intdatarowNo + Me.btnLookUp.Height + Me.frmLookUpDGV.Height - 19 < (Screen.PrimaryScreen.WorkingArea.Height - 300) Then
          'So long as Y minus the frmLookUpDGV.Height is more than Zero
          If intdatarowNo >= 200 Then
            intY = intdatarowNo - frmLookUpDGV.Height - 1
          Else
            intY = intdatarowNo + 17
          End If
        Else
          'When the control has no Y location, count the form Y against the parent form.
          If Me.Location.Y = 0 Then
            intY = intdatarowNo - frmLookUpDGV.Height - 1 + 17
          Else
            intY = Me.btnLookUp.Location.Y + 17
          End If
        End If
        'Form in left hand side or right hand side?
        'The parent defines the location.
        If (Me.Parent.Left + Me.btnLookUp.Width + Me.frmLookUpDGV.Width + 80) < (Screen.PrimaryScreen.WorkingArea.Width - 300) Then
          If Me.Parent.Left = 0 Then
            intX = -2 - Me.frmLookUpDGV.Width + Me.txtLookUp.Width + Me.btnLookUp.Width
          Else
            If Me.Parent.Left < 10 Then
              intX = -2
            Else
              intX = -2
            End If
          End If
        Else
          ' Example: with a 150 px box, a 25 px button and a 400 px list, intX is -2-400+150+25 =
          ' -227, so the list ends 2 px short of the button's right edge.
          intX = -2 - Me.frmLookUpDGV.Width + Me.txtLookUp.Width + Me.btnLookUp.Width
        End If
        'Show the form
        Select Case Me.Name
          ' For a control still named DralaNor_LookUp, every Y worked out above is discarded. Only
          ' the Case Else branch uses it.
          Case "DralaNor_LookUp"
            ' For a control still named DralaNor_LookUp, the list opens just under the button,
            ' overlapping it by 2 px.
            intY = btnLookUp.Location.Y + btnLookUp.Height - 2
            ' PointToScreen turns offsets measured from the text box into screen coordinates for
            ' the separate form.
            .Location = Me.txtLookUp.PointToScreen(New Point(intX, intY))
            ' If the list's bottom would pass the working area, intY is recomputed to place the
            ' list above the button. That value takes effect only through the final assignment
            ' below.
            If frmLookUpDGV.Location.Y + frmLookUpDGV.Height > Screen.PrimaryScreen.WorkingArea.Height Then
              intY = btnLookUp.Location.Y - 2 - frmLookUpDGV.Height
            End If
          Case Else
            .Location = Me.txtLookUp.PointToScreen(New Point(intX, intY))
            If frmLookUpDGV.Location.Y + frmLookUpDGV.Height > Screen.PrimaryScreen.WorkingArea.Height Then
              intY = btnLookUp.Location.Y - 2 - frmLookUpDGV.Height
            End If
        End Select
        ' Reapplied so a recomputed intY is used.
        .Location = Me.txtLookUp.PointToScreen(New Point(intX, intY))
        'Display columns
        CountDGVWidth()
        With .lblAdd
          If Not strLabelText = "" Then
            ' The Contains check stops the description from being appended again on each opening
            ' of the reused form.
            If Not .Text.Contains(strLabelText) Then
              .Text = .Text & strLabelText
            End If
          End If
        End With
        ' Cleared, then set to the RowNo of the first row whose ReturnValue equals the box text
        ' exactly, so the grid can highlight the current value.
        .sExistingDataRowNo = ""
        If Not Me.Text = "" Then
          Dim strOutput As String
          Dim drw() As DataRow
          strOutput = Me.txtLookUp.Text.Trim
          ' An exact match with quotes doubled, unlike the LIKE search PageNumber uses.
          drw = Me.frmLookUpDGV.dsetQuerry.Tables(0).Select("" & strReturnValue & "='" & strOutput.Replace("'", "''") & "'")
          If drw.Length > 0 Then
            .sExistingDataRowNo = CStr(drw(0)("RowNo"))
          End If
        End If
        gf_GetExistingDataRow()
        'the add label is shown only when an assembly is given
        If strAssembly = "" Then
          .lblAdd.Visible = False
        Else
          .lblAdd.Visible = True
        End If
        ' KeyPreview lets the list form see keys before its grid does.
        .KeyPreview = True
        .blnLblClick = False
        blnIsBtnClick = False
        .blnIsBtnClick = blnIsBtnClick
        .StarRankingField = Me.StarRankingField
        ' Blocks until the list closes.
        .ShowDialog()
        'If IncludeID=true meaning text will append with the Strincludefield text.
        If .Tag = "CellDoubleClick" Then
          If bIncludeID = False Then
            ' Assigning Text runs its setter, so with validation on and no held row, ReturnID
            ' looks the value up again.
            Me.Text = .strColumnsData
          Else
            If strIncludeField > "" Then
              ' The IncludeField value is joined to the chosen data with no separator: for example
              ' H01 and Grand give H01Grand.
              Me.Text = .drHidden(0)(strIncludeField) & .strColumnsData
            Else
              Me.Text = .strColumnsData
            End If
          End If
        ' The add label either opens the add form through reflection or, without an assembly, lets
        ' the host handle labelAdd_Click.
        ElseIf .Tag = "label click" Then
          If strAssembly <> "" Then
            getForm()
          Else
            RaiseEvent labelAdd_Click()
          End If
        Else
          gf_GetExistingDataRow()
        End If

        txtLookUp.Focus()
      End With
    Catch ex As Exception
      ' Any failure while opening the list ends up as a message box.
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Finds the grid row whose RowNo equals sExistingDataRowNo and makes it the current, selected
  ''' row. It does nothing for a blank box or an empty grid, and errors are swallowed.
  ''' </summary>
  Private Sub gf_GetExistingDataRow()
    Try
      If Not Me.Text = "" Then
        If Not frmLookUpDGV.dgvLookUp.Rows.Count <= 0 Then

          Dim i As Integer
          Dim irow As Integer
          Dim intColumn As Integer = 0

          For irow = 0 To frmLookUpDGV.dgvLookUp.Rows.Count - 1
            If frmLookUpDGV.dgvLookUp.Rows(irow).Cells("RowNo").Value = frmLookUpDGV.sExistingDataRowNo Then

              'need to find a column that is visible
              intColumn = 0
              frmLookUpDGV.dgvLookUp.ClearSelection()
              For i = 0 To frmLookUpDGV.dgvLookUp.Columns.Count - 1
                If frmLookUpDGV.dgvLookUp.Columns(i).Visible Then
                  intColumn = i
                  Exit For
                End If
              Next
              frmLookUpDGV.dgvLookUp.CurrentCell = frmLookUpDGV.dgvLookUp.Rows(irow).Cells(intColumn)
              frmLookUpDGV.dgvLookUp.Rows(irow).Selected = True
              Exit For
            End If
          Next
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub

  '**********************************************************************************************
  'Sub          :   SqlClientQuerry()
  'Purpose      :   To execute querry and build Dataset. 
  '**********************************************************************************************
  Sub SqlClientQuerry()
    ' Rebuilds the dataset, stops on no rows or a missing ReturnValue column, adds RowNo,
    ' optionally adds star images, and then either pages or binds the whole table. Each failure
    ' sets blnStop for the caller to check.
    Try
      With frmLookUpDGV
        .dsetQuerry = New DataSet("Querry")

        ' Routine to populate dataset
        If intQuerry = intQuerryType.Querry Then
          ' WhereClause and OrderBy are appended to the SQL text only on this path. The
          ' stored-procedure path uses Param instead.
          .dsetQuerry = gf_ExecuteDataset(strConnStr, strSetQuerry, strWhereClause, strOrderBy)
        Else
          .dsetQuerry = StoreProcs(strConnStr, CommandType.StoredProcedure, strSetQuerry, Param)
        End If
        If Not .dsetQuerry Is Nothing Then
          'If no data then exit sub
          If .dsetQuerry.Tables(0).Rows.Count = 0 Then

            'check if assemblyname is given, then the add form can be called
            If Not strAssembly = "" Then
              ' gf_ErrorHandler returns the chosen DialogResult. Yes opens the add form.
              If gclsError.gf_ErrorHandler("NoDataSelect", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                'Call the Add Form if trigger yes
                If strAssembly <> "" Then
                  getForm()
                Else
                  RaiseEvent labelAdd_Click()
                End If
              End If
            ElseIf btextValidating Then
              gclsError.gf_ErrorHandler("DataNotExits", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'exit this sub when no data found.
            blnStop = True
            Exit Sub
          Else
            blnStop = False
            'cont to next process
          End If
        End If

      End With

      ' Check if the search field and return field exists
      Call checkReturnValue()
      ' A missing ReturnValue column stops everything after this point.
      If blnStop Then Exit Sub

      If Not frmLookUpDGV.dsetQuerry Is Nothing Then

        Dim dtbl As DataTable
        dtbl = frmLookUpDGV.dsetQuerry.Tables(0)
        ' RowNo is the 1-based position in the query's order, so three rows get 1, 2 and 3. Every
        ' Select sorts by it, and the grid uses it to find the current row again.
        Dim dcol As New DataColumn("RowNo", GetType(System.Int32))

        'update row no
        dtbl.Columns.Add(dcol)

        Dim intRw As Integer
        For intRw = 0 To dtbl.Rows.Count - 1
          dtbl.Rows(intRw).Item("RowNo") = intRw + 1
        Next

        'Ranking for hotels
        If Not StarRankingField = "" Then
          Call buildRankingImange()
        End If

        ' ReturnID clears bLoadForm, so its lookup binds the raw table and skips the box-text
        ' filter.
        If bLoadForm Then
          Call PageNumber()
        Else
          frmLookUpDGV.dgvLookUp.DataSource = Me.frmLookUpDGV.dsetQuerry.Tables(0)
        End If

        If blnStop Then Exit Sub
      End If

    Catch ex As Exception
      ' With validation off, query failures pass silently.
      If Me.AllowTextValidating = True Then
        MsgBox(ex.Message)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Builds the command by appending the clauses with spaces, so they must carry their own
  ''' keywords: for example SELECT Code FROM T, then WHERE Active=1, then ORDER BY Code.
  ''' </summary>
  Private Function gf_ExecuteDataset(ByVal strConn As String, ByVal strQuerry As String, Optional ByVal strWhere As String = "", Optional ByVal strOrder As String = "") As DataSet
    Dim ds As New DataSet
    Dim conn As SqlConnection
    Dim cmd As SqlCommand

    ' An empty connection string returns a dataset with no tables. Tables(0) in SqlClientQuerry
    ' then throws, and its Catch handles it.
    If strConn = "" Then Return ds
    ' The where clause is appended only while the WhereClause property is non-empty.
    If strWhereClause <> "" Then strQuerry = strQuerry & " " & strWhere
    If strOrder <> "" Then strQuerry = strQuerry & " " & strOrder
    conn = New SqlConnection(strConn)
    cmd = New SqlCommand(strQuerry, conn)

    Try
      Dim da As New SqlDataAdapter(cmd)
      ' Fill opens and closes the connection itself. Close in Finally covers the case where
      ' construction or filling fails.
      da.Fill(ds)

    Catch ex As Exception
      ' A failed query shows the full exception and returns an empty dataset.
      MsgBox(ex.ToString, MsgBoxStyle.Critical)

    Finally
      conn.Close()
    End Try

    Return ds
  End Function

  'execute procudure and return dataset 
  Private Function StoreProcs(ByVal strConn As String, ByVal commandType As CommandType, ByVal commandtext As String, ByVal ParamArray commandParameters() As SqlClient.SqlParameter) As DataSet
    ' Delegates to SqlHelper.ExecuteDataset with the connection string, the procedure name and the
    ' stored parameters.
    Return SqlHelper.ExecuteDataset(strConn, commandtext, commandParameters)
  End Function

  ''' <summary>
  ''' With a blank box the whole table is paged. With text, rows are filtered by the ReturnValue
  ''' column's type, and other columns are tried when nothing matches.
  ''' </summary>
  Private Sub PageNumber()
    ' Clearing drHidden2 makes Validating use the held row or the fresh matches until drHidden2 is
    ' set again.
    Me.frmLookUpDGV.drHidden2 = Nothing
    If Me.txtLookUp.Text.Trim = "" Then
      With frmLookUpDGV
        'if text box has no value
        'round up what is the page number that can be allowed
        .intRowNumber = .dsetQuerry.Tables(0).Rows.Count
        If intRows <> Nothing Then
          ' Pages round up: 23 rows at 10 per page give Ceiling(2.3) = 3. A zero RowsPerPage
          ' leaves the previous page count in place.
          .intPageNumber = CInt(Math.Ceiling(.intRowNumber / intRows))
          .lblShow.Visible = False
        End If
        'if more than 1 page exists
        'enabled next button 
        If .intPageNumber > 1 Then
          .btnNext.Enabled = True
          .btnLast.Enabled = True
          .btnBack.Enabled = False
          .btnFirst.Enabled = False
          .blnText = False
          '==================
          .intCurrentPage = 1
          .intRowPerPage = intRows
          .refreshDg()
        Else
          .btnNext.Enabled = False
          .btnBack.Enabled = False
          .btnFirst.Enabled = False
          .btnLast.Enabled = False
          .dgvLookUp.DataSource = .dsetQuerry.Tables(0)
          ' The grid is bound to the raw table here, so the helper RowNo column is hidden.
          .dgvLookUp.Columns("RowNo").Visible = False
        End If
      End With
    Else
      With frmLookUpDGV
        Dim strOutput As String
        If .dsetQuerry.Tables(0).Columns(strReturnValue).DataType.Equals(GetType(String)) Then
          strOutput = Me.txtLookUp.Text.Trim
          If strOutput.Contains("'") Then strOutput = strOutput.Replace("'", "''")
          If strOutput.Contains("[") Then strOutput = strOutput.Replace("[", "[[]")
          If strOutput.Contains("*") Then strOutput = strOutput.Replace("*", "[*]")
          If strOutput.Contains("%") Then strOutput = strOutput.Replace("%", "[%]")
          ' Quotes are doubled and [, * and % are bracketed so the typed text matches literally
          ' inside LIKE '%...%'. Example: 50% becomes '%50[%]%'.
          .drWithText = .dsetQuerry.Tables(0).Select("" & strReturnValue & " Like '%" & strOutput & "%'", "RowNo")
          ' With no match in the ReturnValue column, other columns are tried and the first that
          ' yields rows wins. Index 0 and the last column are skipped, and without star ranking
          ' the last column is RowNo.
          If .drWithText.Length = 0 Then
            Dim c As Integer
            Try
              For c = 1 To .dsetQuerry.Tables(0).Columns.Count - 2

                If .dsetQuerry.Tables(0).Columns(c).DataType.Equals(GetType(String)) Then
                  .drWithText = .dsetQuerry.Tables(0).Select("" & .dsetQuerry.Tables(0).Columns(c).ColumnName & " Like '%" & strOutput & "%'", "RowNo")
                Else
                  ' Non-text columns compare with >= against the typed text. Text that is not a
                  ' number makes Select throw, which ends the loop with no match.
                  .drWithText = .dsetQuerry.Tables(0).Select("" & .dsetQuerry.Tables(0).Columns(c).ColumnName & " >= " + strOutput + "", "RowNo")
                End If
                If .drWithText.Length > 0 Then
                  Exit For
                End If
              Next
            Catch ex As Exception
            End Try
          End If
        ElseIf .dsetQuerry.Tables(0).Columns(strReturnValue).DataType.Equals(GetType(Date)) Then
          Try
            ' The text is parsed with CDate in the current culture and written as an invariant
            ' MM/dd/yyyy literal, selecting rows on or after that moment. Parsing failures show
            ' DateFormat and stop.
            .drWithText = .dsetQuerry.Tables(0).Select("" & strReturnValue & " >= #" & CDate(Me.txtLookUp.Text.Trim).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#", "RowNo")
          Catch ex As Exception
            gclsError.gf_ErrorHandler("DateFormat", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtLookUp.Focus()
            blnStop = True
            Exit Sub
          End Try
        Else
          ' Numeric return columns keep rows at or above the typed number: 100 gives Price >= 100.
          ' Non-numeric text throws, and SqlClientQuerry's Catch handles it.
          .drWithText = .dsetQuerry.Tables(0).Select("" & strReturnValue & " >= " + Me.txtLookUp.Text.Trim + "", "RowNo")
        End If

        'count no of rows
        .intRowNumber = .drWithText.Length
        'round up what is the calculated pages
        If intRows <> Nothing Then
          ' Pages are counted from the matched rows rather than the whole table. The same Ceiling
          ' rounding applies.
          .intPageNumber = CInt(Math.Ceiling(.intRowNumber / intRows))
          .lblShow.Visible = True
        End If

        If .intRowNumber > 0 Then
          'if more than 1 page exists
          'enabled next button 
          If .intPageNumber > 1 Then
            .btnNext.Enabled = True
            .btnLast.Enabled = True
            .btnBack.Enabled = False
            .btnFirst.Enabled = False
            ' blnText and dtblFilter prepare the form to page the filtered rows instead of the
            ' full table.
            .blnText = True
            '=================
            .intCurrentPage = 1
            .intRowPerPage = intRows
            .dtblFilter = Nothing
            .dtblFilter = New DataTable
            Call .madeDataTable()
            Call .refreshDGWithText()
          Else
            .btnNext.Enabled = False
            .btnBack.Enabled = False
            .btnFirst.Enabled = False
            .btnLast.Enabled = False
            Call .bindDG()
          End If
        Else

          ' With no match and validation off, the unfiltered list is shown instead. With
          ' validation on, the NoData message appears and the chain stops.
          If AllowTextValidating = False Then
            Call .refreshDg()
          End If

          If AllowTextValidating = True Then
            gclsError.gf_ErrorHandler("NoData", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtLookUp.Focus()

            blnStop = True
            Exit Sub
          End If
        End If
      End With
    End If
    ' RowNo is hidden on every path that reaches the end.
    frmLookUpDGV.dgvLookUp.Columns("RowNo").Visible = False
  End Sub

  'Sub         : buildRankingImange()
  'Purpose     : Display Ranking image use for Star Ranking.
  '
  Private Sub buildRankingImange()
    ' Maps the ranking value to one of six shared images: 0 gives none; 1-40, 41-80, 81-120 and
    ' 121-160 give one to four; 161 and above give five. For example, 95 gets star_dims_three.
    ' Values outside these bands, such as negatives or 40.5, leave Ranks empty.
    Dim Img5 As New Bitmap(My.Resources.star_dims_five)
    Dim Img4 As New Bitmap(My.Resources.star_dims_four)
    Dim Img3 As New Bitmap(My.Resources.star_dims_three)
    Dim Img2 As New Bitmap(My.Resources.star_dims_two)
    Dim Img1 As New Bitmap(My.Resources.star_dims_one)
    Dim Img0 As New Bitmap(My.Resources.star_dims_none)
    With frmLookUpDGV.dsetQuerry.Tables(0)
      'adding new column before binding to Re-order table
      Dim dcol As New DataColumn("Ranks", GetType(System.Drawing.Image))
      ' The image column is added after RowNo, so it becomes the table's last column.
      .Columns.Add(dcol)
      'Individual row
      Dim intRw As Integer
      For intRw = 0 To .Rows.Count - 1
        If .Rows(intRw)("" & StarRankingField & "") = 0 Then
          .Rows(intRw)("Ranks") = Img0
        ElseIf .Rows(intRw)("" & StarRankingField & "") >= 1 And .Rows(intRw)("" & StarRankingField & "") <= 40 Then
          .Rows(intRw)("Ranks") = Img1
        ElseIf .Rows(intRw)("" & StarRankingField & "") >= 41 And .Rows(intRw)("" & StarRankingField & "") <= 80 Then
          .Rows(intRw)("Ranks") = Img2
        ElseIf .Rows(intRw)("" & StarRankingField & "") >= 81 And .Rows(intRw)("" & StarRankingField & "") <= 120 Then
          .Rows(intRw)("Ranks") = Img3
        ElseIf .Rows(intRw)("" & StarRankingField & "") >= 121 And .Rows(intRw)("" & StarRankingField & "") <= 160 Then
          .Rows(intRw)("Ranks") = Img4
        ElseIf .Rows(intRw)("" & StarRankingField & "") >= 161 Then
          .Rows(intRw)("Ranks") = Img5
        End If
      Next

    End With
  End Sub


  '**********************************************************************************************
  'Sub/Function: checkReturnValue()
  'Purpose      : To check if return value is a valid column name.
  '**********************************************************************************************
  Private Sub checkReturnValue()
    'Check if returnvalue and searchfield exists in table
    Dim blnHVColumn As Integer = 0
    ' Looks for a column named exactly as ReturnValue and returns on the first hit. Otherwise it
    ' shows CheckColumnName and sets blnStop. A Nothing dataset is skipped.
    Dim c As Integer
    If Not frmLookUpDGV.dsetQuerry Is Nothing Then
      With frmLookUpDGV.dsetQuerry.Tables(0)
        'check if Stringreturnvalue is inside the dataset.
        'if yes don't bother.
        'if no, meaning, user didn't put return value correctly then, deactivate this stuff
        For c = 0 To .Columns.Count - 1
          If strReturnValue = .Columns(c).ColumnName Then
            blnHVColumn += 1
            Exit Sub
          End If
        Next
        If blnHVColumn = 0 Then
          gclsError.gf_ErrorHandler("CheckColumnName", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          blnStop = True
        End If
      End With
    End If
  End Sub

  '**********************************************************************************************
  ' Bind events to common buttons
  '**********************************************************************************************
  Private Sub txtLookUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLookUp.KeyDown
    ' Enter moves focus on with a Tab. F2 and Ctrl+Down open the list as if the button were
    ' clicked.
    If e.KeyCode = Keys.Enter Then
      e.Handled = True
      SendKeys.Send("{TAB}")
    ElseIf e.KeyCode = Keys.F2 Then
      e.Handled = True
      Call btnLookUp_Click(Nothing, Nothing)
    ElseIf e.KeyCode = Keys.Down And e.Control = True Then
      e.Handled = True
      Call btnLookUp_Click(Nothing, Nothing)
    End If
  End Sub

  '**********************************************************************************************
  'Sub          :   txtLookUp_KeyPress()
  'Purpose      :   Prevent unallowed inputs by users.
  '**********************************************************************************************
  Private Sub txtLookUp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLookUp.KeyPress
    ' Backspace is always allowed. Other keys pass the length limit first, then the DataType
    ' rules; String allows everything within the limit.
    If e.KeyChar = ChrW(Keys.Back) Then ' (user pressed bksp) 
    Else
      If Not strMaxLength Is Nothing Then
        If strMaxLength = "" Then strMaxLength = 0
        ' Keys are refused once the text has reached MaxLength, unless they type over a selection.
        If Me.txtLookUp.Text.Length >= CInt(strMaxLength) AndAlso Me.txtLookUp.SelectionLength = 0 Then
          e.Handled = True
          Exit Sub
        End If
      End If
      If intData = intDataType.Decimal Then
        ' A second decimal point is refused.
        If e.KeyChar = "." AndAlso Me.txtLookUp.Text.IndexOf(".") > -1 Then
          e.Handled = True
          Exit Sub
        ElseIf Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "." Then
          If e.KeyChar = "." Then
            ' A point typed into an empty box becomes 0. with the caret after it.
            If Me.txtLookUp.Text = "" Then
              e.Handled = True
              Me.txtLookUp.Text = "0."
              Me.txtLookUp.SelectionStart = 2
            End If
          End If
          If Me.txtLookUp.Text.IndexOf(".") > 0 Then
            'Allows users to modify fields that have been inputted with decimal points.
            If Me.txtLookUp.SelectionStart >= (Me.txtLookUp.Text.IndexOf(".")) + 1 Then
              ' Digits after the point are refused once DecimalPoint digits exist and the caret is
              ' after the point. With DecimalPoint 2, 12.34 with the caret at the end gives 5-3 =
              ' 2, so the key is refused; typing before the point is still allowed.
              If Me.txtLookUp.TextLength - (Me.txtLookUp.Text.IndexOf(".") + 1) >= intDecimalPoint Then
                e.Handled = True
              End If
            End If
          End If
        Else
          ' Any other key, including a minus sign, is refused for Decimal.
          e.Handled = True
        End If
      ElseIf intData = intDataType.Integer Then
        ' Integer accepts digits only.
        If Char.IsDigit(e.KeyChar) = False Then
          e.Handled = True
        End If
      End If
    End If
  End Sub

  '**********************************************************************************************
  'Sub/Function : CountDGVWidth()
  'Purpose      : To set the form width base on the width of DGV
  '**********************************************************************************************
  Private Sub CountDGVWidth()
    ' Every column is first set to 100 px, then the binding hook may change them. The first three
    ' visible columns are then stretched so their widths add up to the form width.
    Dim number As Integer = 0
    Dim intwidth As Integer = 0
    Dim FindWidth As Integer
    Dim c As Integer
    Dim d As Integer
    intFrmWidth = frmLookUpDGV.Width

    With Me.frmLookUpDGV
      With .dgvLookUp
        If Not .DataSource Is Nothing Then
          'Assign maximum width
          For d = 0 To .Columns.Count - 1
            .Columns(d).Width = 100
          Next
          'take care of lookupdatabinding here at the dgvlookupdatabinding
          If strLookupDataBinding = "" Then
            ' Without LookupDataBinding the host formats the grid through DataCompleteBinding,
            ' with the list form as sender and Nothing as the arguments.
            RaiseEvent DataCompleteBinding(frmLookUpDGV, Nothing)
          Else
            ProcessCommand(strLookupDataBinding, frmLookUpDGV.dgvLookUp)
          End If
          'Count number of DGV Column to display
          Dim number2 As Integer = 0
          Dim arrCount(2) As String
          Dim i As Integer
          For i = 0 To .Columns.Count - 1
            ' At most three visible column indexes are kept, stored as strings and converted back
            ' with CInt.
            If number2 > 2 Then Exit For
            If .Columns(i).Visible Then
              arrCount(number2) = i
              number2 += 1
            End If
          Next
          'Loop to set appropriate width for each column
          For c = 0 To number2 - 1
            ' Worked example for a 400 px form with three 100 px columns: each step adds the next
            ' column and takes it off again while the total stays under 400. The last column then
            ' receives the 100 px remainder and becomes 200 px.
            If intwidth >= intFrmWidth Then
              Exit For
            End If

            intwidth += .Columns(CInt(arrCount(c))).Width

            'Lesser than water mark
            If intwidth > intFrmWidth Then
              'Not first column
              If c <> 0 Then
                'Check space difference
                intwidth -= .Columns(CInt(arrCount(c - 1))).Width
                FindWidth = intFrmWidth - intwidth
                'Fill width into previous column
                .Columns(CInt(arrCount(c - 1))).Width += FindWidth
              End If
              'Equal to water mark
            ElseIf c = number2 - 1 Then
              FindWidth = intFrmWidth - intwidth
              ' With star ranking, the remainder goes to the column before the last so the image
              ' column keeps its width.
              If Not StarRankingField = "" Then
                If c > 0 Then
                  .Columns(CInt(arrCount(c - 1))).Width += FindWidth
                End If
              Else
                'Fill white space into that column
                .Columns(CInt(arrCount(c))).Width += FindWidth
              End If
              'More than watermark
            Else
              Try
                intwidth += .Columns(CInt(arrCount(c + 1))).Width
                'Lesser than watermark
                If intwidth > intFrmWidth Then
                  'Compensate the back to 
                  intwidth -= .Columns(CInt(arrCount(c + 1))).Width
                  FindWidth = intFrmWidth - intwidth
                  'Fill width into previous column
                  .Columns(CInt(arrCount(c))).Width += FindWidth
                  intwidth += FindWidth
                Else
                  intwidth -= .Columns(CInt(arrCount(c + 1))).Width
                End If
              Catch ex As Exception
              End Try
            End If
          Next
        End If
      End With
    End With
  End Sub

  ''' <summary>
  ''' Creates assemblyName.AddFormName from the assembly called assemblyName in the current
  ''' AppDomain, so the form's namespace must match the assembly name. The form is locked to its
  ''' size, shown modally and disposed. Any failure shows Noform and sets blnStop.
  ''' </summary>
  Private Sub getForm()
    Dim ctl As Form
    Try
      ctl = CType(AppDomain.CurrentDomain.CreateInstanceAndUnwrap(strAssembly, _
                 strAssembly & "." & strFrmName), Form)
      With ctl
        .StartPosition = FormStartPosition.CenterScreen
        .MaximumSize = New Size(.Width, .Height)
        .MinimumSize = New Size(.Width, .Height)
        .MaximizeBox = False
        .BringToFront()
        .ShowDialog()
        .Dispose()
      End With
    Catch err As Exception
      gclsError.gf_ErrorHandler("Noform", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

      blnStop = True
      Exit Sub
    End Try
  End Sub

  '==================================Custom Event ===================================================
  Public Event DataCompleteBinding(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs)
  Public Event labelAdd_Click()
  ''' <summary>
  ''' Re-raised from txtLookUp.TextChanged with the text box as sender.
  ''' </summary>
  Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

  ''' <summary>
  ''' Alignment is chosen when the handle is created, so a later DataType change does not realign
  ''' the text until the handle is recreated.
  ''' </summary>
  Private Sub DralaNor_LookUp_HandleCreated(sender As Object, e As System.EventArgs) Handles MyBase.HandleCreated
    With Me.txtLookUp
      If Me.DataType = intDataType.String Then
        .TextAlign = HorizontalAlignment.Left
      Else
        .TextAlign = HorizontalAlignment.Right
      End If
    End With
  End Sub

  Private Sub DralaNor_LookUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Call Main()
  End Sub

  ''' <summary>
  ''' Selecting the existing text lets typing replace it.
  ''' </summary>
  Private Sub DralaNor_TextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
    If Len(txtLookUp.Text) > 0 Then
      txtLookUp.SelectAll()
    End If
  End Sub

  Private Sub txtLookUp_MouseDoubleClick(ByVal sender As System.Object, ByVal e As MouseEventArgs) Handles txtLookUp.MouseDoubleClick
    btnLookUp_Click(sender, e)
  End Sub

  Private Sub txtLookUp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLookUp.TextChanged
    RaiseEvent TextChanged(sender, e)
  End Sub

  ''' <summary>
  ''' With text in the box, the dataset is loaded if absent or empty. When validation is on, an
  ''' exact ReturnValue match is then required before focus may leave. Errors are swallowed, leaving
  ''' Cancel as it is.
  ''' </summary>
  Private Sub txtLookUp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLookUp.Validating

    Try
      If Me.txtLookUp.Text.Trim <> "" Then
        If frmLookUpDGV.dsetQuerry Is Nothing Then
          ' blnStop is cleared after the query so a stop here does not block the next button
          ' click.
          blnStop = True
          Call SqlClientQuerry()
          blnStop = False
          'If no records found then
        ElseIf frmLookUpDGV.dsetQuerry.Tables.Count > 0 Then
          If frmLookUpDGV.dsetQuerry.Tables(0).Rows.Count <= 0 Then
            Call SqlClientQuerry()
            blnStop = False
          End If
        End If

        'If textvalidation is false that means losefocus action without text validation
        'If textvalidation is true that means losefocus action with text validation
        If btextValidating Then
          If Not frmLookUpDGV.dsetQuerry Is Nothing Then


            Dim dtbl As DataTable = frmLookUpDGV.dsetQuerry.Tables(0)

            With frmLookUpDGV

              ' An exact match with quotes doubled: O'Neil becomes 'O''Neil'.
              Dim drw As DataRow() = .dsetQuerry.Tables(0).Select("" & strReturnValue & "='" & Me.txtLookUp.Text.Trim.Replace("'", "''") & "'")

              'prevent a leftover row if user just type in a non existing record then hit enter
              If drw.Length = 0 Then

                If Not strAssembly = "" Then
                  If btextValidating Then
                    ' 6 is DialogResult.Yes. Either answer clears the box, and Cancel keeps focus
                    ' in it.
                    If gclsError.gf_ErrorHandler("DataNoExist", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = 6 Then
                      txtLookUp.Text = ""
                      txtLookUp.Focus()
                      Call getForm()
                    Else
                      txtLookUp.Text = ""
                      txtLookUp.Focus()
                    End If
                    e.Cancel = True
                  End If
                Else
                  gclsError.gf_ErrorHandler("DataNotExits", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                  txtLookUp.SelectAll()
                  e.Cancel = True
                End If
              Else
                ' When several rows share the value, the row picked in the list (drHidden2) is
                ' kept; otherwise the row with the currently held RowNo is used, or the matching
                ' rows when none is held.
                If drw.Length > 1 Then
                  If .drHidden2 IsNot Nothing Then
                    .drHidden = .drHidden2
                  ElseIf .drHidden Is Nothing OrElse .drHidden.Length = 0 Then
                    .drHidden = drw
                  Else
                    ' Re-selects by the held row's RowNo, so the same row stays chosen even though
                    ' others share the value.
                    .drHidden = .dsetQuerry.Tables(0).Select("RowNo='" & .drHidden(0).Item("RowNo") & "'")
                  End If
                Else
                  .drHidden = .dsetQuerry.Tables(0).Select("" & strReturnValue & "='" & Me.txtLookUp.Text.Trim.Replace("'", "''") & "'")
                End If

                e.Cancel = False
              End If
            End With
          End If
        End If
      Else
        e.Cancel = False
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub DralaNor_LookUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Enter on the control itself sends two Tabs.
    If e.KeyCode = Keys.Enter Then
      e.Handled = True
      SendKeys.Send("{TAB}")
      SendKeys.Send("{TAB}")
    End If
  End Sub

  ''' <summary>
  ''' InitializeComponent creates txtLookUp and btnLookUp, which many properties touch, so it must
  ''' run first.
  ''' </summary>
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  ''' <summary>
  ''' Wraps command as the body of a shared function that takes the grid ByRef. It compiles this
  ''' into a new in-memory assembly on each call, runs it on objControl and returns its string
  ''' result.
  ''' </summary>
  Private Function ProcessCommand(ByVal command As String, ByVal objControl As Object) As String

    Dim provider As New VBCodeProvider

    Dim cp As New CompilerParameters
    ' Generate a class library instead of an executable.
    cp.GenerateExecutable = False
    cp.GenerateInMemory = True

    ' Add an assembly reference.
    cp.ReferencedAssemblies.Add("System.dll")
    cp.ReferencedAssemblies.Add("System.Windows.Forms.dll")
    cp.ReferencedAssemblies.Add("Microsoft.VisualBasic.dll")

    ' The command is placed directly before End Function, so it needs its own trailing line break.
    ' For example, objControl.Columns(0).Visible = False followed by a newline.
    Dim code As String = "Imports System" & Environment.NewLine & _
        "Namespace DralanorLookupDynamic " & Environment.NewLine & _
        "Public Class clsLookupDynamic" & Environment.NewLine & _
        "Public Shared Function gf_objFormatgrid(byref objControl as System.Windows.Forms.DataGridView ) as string " & Environment.NewLine & _
          "" & command & _
        "End Function" & Environment.NewLine & _
        "End Class" & Environment.NewLine & _
        "End Namespace"

    Dim cr As CompilerResults = _
        provider.CompileAssemblyFromSource(cp, code)

    ' Any compile error becomes an ArgumentOutOfRangeException. From CountDGVWidth this reaches
    ' btnLookUp_Click's Catch, which shows it in a message box.
    If cr.Errors.Count > 0 Then
      ' Display compilation errors.
      Throw New ArgumentOutOfRangeException( _
        "Invalid Expression - please use something VB could evaluate")

    End If

    ' Invoke compiled method.
    Dim mi As MethodInfo = _
        cr.CompiledAssembly.GetType("DralanorLookupDynamic.clsLookupDynamic").GetMethod("gf_objFormatgrid")
    Dim miParams As ParameterInfo() = mi.GetParameters()
    Dim args As Object() = New Object() {objControl}

    ' The grid is passed in an argument array and the function is invoked as a shared method, with
    ' Nothing as the target.
    Return CStr(mi.Invoke(Nothing, args))

  End Function

End Class

''' <summary>
''' Builds a filter dialog for a DataGridView whose DataSource is a DataTable. On load it adds a
''' label, an operator combo box and a value editor to the TableLayoutPanel for each visible,
''' titled, non-Boolean column. On Process it walks those controls back in order and joins one
''' expression per filled field with AND. The result becomes the table's DefaultView.RowFilter.
''' FilterData and FilterOption must be set before the form loads, because loading, closing and
''' processing all use the grid and the checkbox. The checkbox ends checked only while a non-empty
''' filter is applied.
''' </summary>
Public Class FMerge_DatagridViewFilter

#Region "           -----------------| Global Declarations |----------------                     "
    Private dsData As System.Windows.Forms.DataGridView
    Private ctrlCheckbox As CheckBox
    Private pclsError As New clsError
    Private dtTable As DataTable
#End Region

#Region "           -----------------| Public Methods and Properties |----------------          "

    Public Property FilterData() As System.Windows.Forms.DataGridView
        Set(ByVal value As System.Windows.Forms.DataGridView)
            Me.dsData = value
        End Set
        Get
            FilterData = Me.dsData
        End Get
    End Property

    Public Property FilterOption() As System.Windows.Forms.CheckBox
        Set(ByVal value As System.Windows.Forms.CheckBox)
            Me.ctrlCheckbox = value
        End Set
        Get
            FilterOption = Me.ctrlCheckbox
        End Get
    End Property

#End Region

#Region "           -----------------| Control Events |----------------"
    Private Sub FMerge_DatagridViewFilter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' dtTable is assigned during load, so closing without any filter leaves the caller's
        ' checkbox unchecked.
        If dtTable.DefaultView.RowFilter = "" Then
            ctrlCheckbox.Checked = False
        End If
    End Sub

    Private Sub FMerge_DatagridViewFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pf_InitializeForm()
    End Sub

    Private Sub pf_InitializeForm()
        ' DirectCast throws if the grid is not bound directly to a DataTable.
        dtTable = DirectCast(dsData.DataSource, DataTable)

        Dim i As Integer
        Dim intTabIndex As Integer = 1

        If dsData.ColumnCount > 0 Then
            For i = 0 To dsData.ColumnCount - 1
                ' HeaderText > "" is a string comparison that only excludes empty headers.
                If dsData.Columns(i).Visible And dsData.Columns(i).HeaderText > "" Then
                    ' The same index i is used for the grid column and the table column, so grid
                    ' column order must match table column order.
                    If Not dtTable.Columns(i).DataType.Equals(GetType(Boolean)) Then
                        ' We loop through our datagrid to add as many filter controls needed.
                        Dim lbl As New Label                       'Initiate the Label
                        Dim txtField As New FMerge_TextBox                   'Initiate the TextBox
                        Dim dateP As New DateTimePicker
                        Dim cmdOperators As New ComboBox           'Initiate the ComboBox
                        Dim ctrlFilter As Control = Nothing 'Initiate the variable we need to know which control we need.

                        'Assign the common formatting
                        lbl.TextAlign = ContentAlignment.MiddleLeft
                        lbl.Text = dsData.Columns(i).HeaderText
                        lbl.Width = Me.TableLayoutPanel.Width - 100

                        ' Non-date columns get a text box whose Name and Tag both carry the column
                        ' name, used later in the filter text and for the type check.
                        If Not dtTable.Columns(i).DataType.Equals(GetType(Date)) Then
                            txtField.Name = dtTable.Columns(i).ToString
                            txtField.Tag = dtTable.Columns(i).ColumnName
                            txtField.Width = Me.TableLayoutPanel.Width - 100

                            txtField.TabIndex = intTabIndex
                            cmdOperators.TabIndex = intTabIndex + 1

                            pf_FilterDropControl(cmdOperators)
                            ctrlFilter = txtField
                        End If

                        ' For a Date column the combo is still empty here, so Remove does nothing
                        ' and only the "=" default sticks until the date branch fills it.
                        If Not dtTable.Columns(i).DataType.Equals(GetType(String)) Then
                            cmdOperators.Items.Remove(" LIKE ")
                            cmdOperators.Text = "="
                        End If

                        If dtTable.Columns(i).DataType.Equals(GetType(Date)) Then
                            dateP.Name = dtTable.Columns(i).ToString
                            dateP.Tag = dtTable.Columns(i).ColumnName
                            dateP.Width = Me.TableLayoutPanel.Width - 100

                            dateP.TabIndex = intTabIndex
                            cmdOperators.TabIndex = intTabIndex + 1

                            pf_FilterDropControl(cmdOperators)
                            cmdOperators.Items.Remove(" LIKE ")
                            cmdOperators.Text = "="
                            dateP.ShowCheckBox = True
                            dateP.Checked = False
                            ctrlFilter = dateP
                        End If

                        ' Each row adds exactly three controls in the order label, operator,
                        ' value, so at process time a value control at index i always has its
                        ' operator at i - 1.
                        Me.TableLayoutPanel.Controls.Add(lbl)
                        Me.TableLayoutPanel.Controls.Add(cmdOperators)
                        Me.TableLayoutPanel.Controls.Add(ctrlFilter)

                        intTabIndex = intTabIndex + 1
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The LIKE item is padded with spaces while the default Text is bare "LIKE", so Process
    ''' compares with Trim to accept either.
    ''' </summary>
    Private Sub pf_FilterDropControl(ByRef ctrl As ComboBox)
        With ctrl
            .Items.Add("=")
            .Items.Add(">=")
            .Items.Add("<=")
            .Items.Add("<>")
            .Items.Add(" LIKE ")
            .Text = "LIKE"
        End With
    End Sub

    ''' <summary>
    ''' Wraps *, %, [ and ] in brackets so they match literally inside a LIKE pattern, e.g. "50%"
    ''' becomes "50[%]".
    ''' </summary>
    Private Function pf_EscapeLike(ByVal strValue As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In strValue
            If c = "*"c OrElse c = "%"c OrElse c = "["c OrElse c = "]"c Then
                sb.Append("[").Append(c).Append("]")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub ToolbarOption_ToolBarbtnClose_Click() Handles ToolbarOption.ToolBarbtnClose_Click
        ctrlCheckbox.Checked = False
        Me.Dispose()
    End Sub

    Private Sub ToolbarOption_ToolBarbtnProcess_Click() Handles ToolbarOption.ToolBarbtnProcess_Click
        dtTable = DirectCast(dsData.DataSource, DataTable)

        Dim i As Integer
        Dim strDataFilter As String = ""

        ' This early clear is overridden by the final state set after the filter is applied.
        ctrlCheckbox.Checked = False

        'Start setting up the RowFilter
        For i = 0 To Me.TableLayoutPanel.Controls.Count - 1
            'We get the name of the control type, because we either need a TextBox or a ComboBox
            Dim strControlType As String = Me.TableLayoutPanel.Controls(i).GetType().Name

            'If the control was a TextBox, we know it was for setting up the filter.
            If strControlType = "FMerge_TextBox" Then

                Dim txtField As FMerge_TextBox = Me.TableLayoutPanel.Controls.Item(i) 'e.g. Account No, Account Name, etc.
                ' Tab order is reassigned from the control positions in the panel.
                txtField.TabIndex = i
                Dim cmbField As ComboBox = Me.TableLayoutPanel.Controls.Item(i - 1) 'e.g. "=", ">=", "<=", etc.
                cmbField.TabIndex = i

                Try
                    If txtField.Text > "" Then
                        ' The conversion result is discarded; it only validates the text against
                        ' the column type. For example, "abc" on an Integer column throws, and the
                        ' empty Catch drops that field from the filter.
                        Convert.ChangeType(txtField.Text, dtTable.Columns(CStr(txtField.Tag)).DataType, dtTable.Locale)
                        'We select the operators we need in our filter.
                        If Trim(cmbField.Text) = "LIKE" Then
                            ' Brackets are escaped before quotes are doubled, so O'Neil on column
                            ' Name yields Name LIKE '%O''Neil%'.
                            strDataFilter = strDataFilter + IIf(strDataFilter = "", "", " AND ") + txtField.Name + " " + cmbField.Text + " '%" + pf_EscapeLike(txtField.Text).Replace("'", "''") + "%'"
                        Else
                            ' Other operators quote the value as a string literal and leave the
                            ' conversion to the expression engine, e.g. Amount >= '100'.
                            strDataFilter = strDataFilter + IIf(strDataFilter = "", "", " AND ") + txtField.Name + " " + cmbField.Text + " '" + txtField.Text.Replace("'", "''") + "'"
                        End If
                    End If
                Catch ex As Exception

                End Try
                ctrlCheckbox.Checked = True
            ElseIf strControlType = "DateTimePicker" Then
                Dim dateP As DateTimePicker = Me.TableLayoutPanel.Controls.Item(i)
                Dim cmbField As ComboBox = Me.TableLayoutPanel.Controls.Item(i - 1)

                If dateP.Checked Then
                    ' Dates are written as #MM/dd/yyyy# in the invariant culture, the literal form
                    ' DataView expressions parse regardless of the user's locale; only the date
                    ' part is kept.
                    strDataFilter = strDataFilter + IIf(strDataFilter = "", "", " AND ") + dateP.Name + " " + Trim(cmbField.Text) + " #" + dateP.Value.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "#"
                End If
            End If
        Next

        ' An empty filter leaves any earlier RowFilter in place, and the checkbox then reflects
        ' that earlier filter.
        If strDataFilter <> "" Then
            dtTable.DefaultView.RowFilter = strDataFilter
        End If
        ctrlCheckbox.Checked = dtTable.DefaultView.RowFilter <> ""

        ' If nothing matches, the filter is cleared, all rows are shown again and the user gets
        ' the NoDataFilter message.
        If dtTable.DefaultView.Count > 0 Then
            dsData.DataSource = dtTable

            Me.Dispose()
        Else
            dtTable.DefaultView.RowFilter = ""
            ctrlCheckbox.Checked = False

            dsData.DataSource = dtTable

            pclsError.gf_ErrorHandler("NoDataFilter", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Dispose()
        End If
    End Sub
#End Region
End Class

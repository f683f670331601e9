' Prepares a report form's period selector. It loads the fiscal months of the current company and
' year into the "cmbFromPeriod" combo box, disables the form's close button, and hides the period
' controls when the transaction year type is "YEAR".
Option Strict Off
Option Explicit On

Imports FinDefTax.clsExtended
Imports FinDefTax.globalModule
Imports FinDefTax.clsConnection
#If Not CONFIG = "Debug" Then
Imports Fin_WorkFlow.Fin_WorkFlow_Mod
#End If
Imports System.Data.SqlClient

Public Class clsRptJStatutoryIncET
    Inherits clsData

    Public Overrides Function gf_DeleteRecord() As Boolean

    End Function

    Public Overrides Function gf_IntializeForm() As Boolean

    End Function

    Public Overrides Function gf_RetrieveRecord() As DataSet

    End Function

    Public Overrides Function gf_SaveRecord() As Boolean

    End Function

    Public Overrides Function gf_Validate() As Boolean

    End Function

    '--------------------------------------------------------------------------------
    ' PURPOSE:    To initialize form
    '
    ' ACCEPTS:    Form
    '--------------------------------------------------------------------------------
    Public Overloads Function gf_IntializeForm(ByRef inForm As System.Windows.Forms.Form) As Boolean

        Dim cmbPeriod As System.Windows.Forms.ComboBox
        Dim lblPeriod As System.Windows.Forms.Label
        Dim dsPeriod As DataSet

        Try

            ' Casts FiscalMonth to int so the months sort numerically, with 10 after 9 rather than
            ' after 1.
            dsPeriod = gf_ExecuteDataset("Select FiscalMonth From M_Period Where CompanyID ='" & Replace(gCompanyID, "'", "''") & "' AND FiscalYear ='" & Replace(gCurrentYear, "'", "''") & "' ORDER BY CAST(FiscalMonth as int)")
            ' Finds the combo box and label by name inside the form's first child container.
            cmbPeriod = inForm.Controls.Item(0).Controls.Item("cmbFromPeriod")
            cmbPeriod.DropDownStyle = ComboBoxStyle.DropDownList
            cmbPeriod.DataSource = dsPeriod.Tables(0)
            cmbPeriod.DisplayMember = dsPeriod.Tables(0).Columns(0).ToString
            cmbPeriod.ValueMember = dsPeriod.Tables(0).Columns(0).ToString

            lblPeriod = inForm.Controls.Item(0).Controls.Item("lblPeriod")
            clsCloseButtonRemove.Disable(inForm)


            ' For a "YEAR" year type, the period controls are hidden and the combo box is set to
            ' the value from retrieveMaxPeriod("").
            If gTransactionYearType = "YEAR" Then
                cmbPeriod.Visible = False
                cmbPeriod.Text = retrieveMaxPeriod("")
                lblPeriod.Visible = False
            Else
                cmbPeriod.Visible = True
                lblPeriod.Visible = True
            End If


        Catch ex As Exception
            gclsError.gf_ErrorHandler(ex, True)
        End Try
    End Function

End Class

Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' One screen of the program opened as the menu opens it (shown, its Load run), filled control by control
''' as a user fills it, its toolbar buttons pressed; the message boxes it shows are read and closed.
''' </summary>
Public Class Screen
    Implements IDisposable

    Public ReadOnly Form As Form
    Private ReadOnly mwMessages As MessageWatch

    Public Sub New(ByVal frmScreen As Form)
        Form = frmScreen
        mwMessages = New MessageWatch(Form)
        mwMessages.Run(Sub()
                           Form.Show()
                           Application.DoEvents()
                       End Sub)
    End Sub

    Public ReadOnly Property Messages As List(Of String)
        Get
            Return mwMessages.Messages
        End Get
    End Property

    Public Function Control(ByVal sName As String) As Control
        Dim ctlFound() As Control = Form.Controls.Find(sName, True)
        If ctlFound.Length = 0 Then Throw New ArgumentException("no control " & sName & " on " & Form.Name)
        Return ctlFound(0)
    End Function

    ''' <summary>Picks the row of a lookup whose key column holds the value, as choosing it in its list does.</summary>
    Public Sub Pick(ByVal sLookup As String, ByVal sValue As String, ByVal sKeyColumn As String)
        mwMessages.Run(Sub()
                           CType(Control(sLookup), DrateTix.FMerge_LookUp).ReturnID(sValue, sKeyColumn)
                           Application.DoEvents()
                       End Sub)
    End Sub

    Public Function Key(ByVal sLookup As String, ByVal sKeyColumn As String) As String
        Return CType(Control(sLookup), DrateTix.FMerge_LookUp).Text(sKeyColumn)
    End Function

    Public Sub Type(ByVal sBox As String, ByVal sText As String)
        mwMessages.Run(Sub() Control(sBox).Text = sText)
    End Sub

    ''' <summary>Types the text into a box key by key (its own key filter decides what goes in), then leaves the box.</summary>
    Public Sub TypeKeys(ByVal sBox As String, ByVal sText As String)
        mwMessages.Run(Sub()
                           Dim txtBox As TextBox = CType(Control(sBox), TextBox)
                           GetType(Control).GetMethod("OnEnter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(txtBox, {EventArgs.Empty})
                           txtBox.Text = ""
                           For Each chKey As Char In sText
                               Dim e As New KeyPressEventArgs(chKey)
                               GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(txtBox, {e})
                               If Not e.Handled Then txtBox.SelectedText = chKey
                           Next
                           GetType(Control).GetMethod("OnValidated", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(txtBox, {EventArgs.Empty})
                       End Sub)
    End Sub

    Public Function Amount(ByVal sBox As String) As Decimal
        Dim sText As String = Control(sBox).Text.Replace(",", "").Trim
        If sText.StartsWith("(") Then sText = "-" & sText.Trim("("c, ")"c)
        Return If(sText = "", 0D, CDec(sText))
    End Function

    ''' <summary>Runs a handler of the screen (a toolbar button, a grid double-click) by its name.</summary>
    Public Sub Press(ByVal sHandler As String)
        ' A screen that is a shared form with its own controller has its handlers on that form.
        Dim miHandler As MethodInfo = Nothing
        Dim tForm As Type = Form.GetType
        Do While miHandler Is Nothing AndAlso tForm IsNot Nothing
            miHandler = tForm.GetMethod(sHandler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            tForm = tForm.BaseType
        Loop
        If miHandler Is Nothing Then Throw New ArgumentException("no handler " & sHandler & " on " & Form.Name)
        Dim oArgs() As Object = If(miHandler.GetParameters.Length = 0, New Object() {}, New Object() {Form, EventArgs.Empty})
        mwMessages.Run(Sub()
                           miHandler.Invoke(Form, oArgs)
                           Application.DoEvents()
                       End Sub)
    End Sub

    ''' <summary>Runs a step on the screen with its message boxes read and closed.</summary>
    Public Sub Run(ByVal actStep As Action)
        mwMessages.Run(actStep)
    End Sub

    Public Function SummaryRows() As Integer
        Return CType(Control("dgvSummary"), DrateTix.FMerge_DataGridView_Ext).dgvData.Rows.Count
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mwMessages.Run(Sub()
                           ' Closed without the save prompt: what the test left unsaved is dropped.
                           Form.Dispose()
                       End Sub)
        mwMessages.Dispose()
    End Sub
End Class

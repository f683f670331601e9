' Stand-in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm (an outside component that
' cannot be had): prints an image of Form through System.Drawing.Printing, to a file when
' PrintFileName is set.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits Component

        Private mForm As Form
        Private mDocumentName As String = "document"
        Private mPrintAction As PrintAction = PrintAction.PrintToPrinter
        Private mPrinterSettings As New PrinterSettings
        Private mPrintFileName As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyClass.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Form() As Form
            Get
                Return mForm
            End Get
            Set(ByVal value As Form)
                mForm = value
            End Set
        End Property

        Public Property DocumentName() As String
            Get
                Return mDocumentName
            End Get
            Set(ByVal value As String)
                mDocumentName = value
            End Set
        End Property

        Public Property PrintAction() As PrintAction
            Get
                Return mPrintAction
            End Get
            Set(ByVal value As PrintAction)
                mPrintAction = value
            End Set
        End Property

        Public Property PrinterSettings() As PrinterSettings
            Get
                Return mPrinterSettings
            End Get
            Set(ByVal value As PrinterSettings)
                mPrinterSettings = If(value, New PrinterSettings)
            End Set
        End Property

        Public Property PrintFileName() As String
            Get
                Return mPrintFileName
            End Get
            Set(ByVal value As String)
                mPrintFileName = value
            End Set
        End Property

        Public Sub Print()
            If mForm Is Nothing Then Throw New InvalidOperationException("PrintForm.Form is not set.")
            Dim bmp As New Bitmap(Math.Max(1, mForm.Width), Math.Max(1, mForm.Height))
            mForm.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            Using doc As New PrintDocument
                doc.DocumentName = mDocumentName
                doc.PrinterSettings = mPrinterSettings
                AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                              ' The image keeps its proportions and fits the margins.
                                              Dim m As Rectangle = e.MarginBounds
                                              Dim scale As Double = Math.Min(1.0, Math.Min(m.Width / bmp.Width, m.Height / bmp.Height))
                                              e.Graphics.DrawImage(bmp, m.X, m.Y, CInt(bmp.Width * scale), CInt(bmp.Height * scale))
                                              e.HasMorePages = False
                                          End Sub
                ' A non-empty PrintFileName sends the output to that file even when PrintAction is
                ' PrintToPrinter or PrintToPreview. The PowerPacks PrintForm uses PrintFileName
                ' only when PrintAction is PrintToFile.
                If mPrintAction = PrintAction.PrintToFile OrElse Not String.IsNullOrEmpty(mPrintFileName) Then
                    doc.PrinterSettings.PrintToFile = True
                    doc.PrinterSettings.PrintFileName = mPrintFileName
                    doc.Print()
                ElseIf mPrintAction = PrintAction.PrintToPreview Then
                    Using dlg As New PrintPreviewDialog
                        dlg.Document = doc
                        dlg.ShowDialog(mForm)
                    End Using
                Else
                    doc.Print()
                End If
            End Using
            bmp.Dispose()
        End Sub
    End Class

End Namespace

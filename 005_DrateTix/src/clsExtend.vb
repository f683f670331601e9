''' <summary>
''' Formats numeric text with group separators and as many decimal places as remain after trailing
''' zeros are dropped. Both overloads split on ".", scan the last piece from its right end and
''' choose an "N" format precision. The first applies it to a text control's Text, or only reports
''' the count through iDecimalPoint. The second formats a string value and returns the result.
''' </summary>
Public Class clsExtend

    Public Shared Function gf_NumBoxFormatNumber(ByRef sender As Object, ByRef iDecimalPoint As Int32 _
                                         , Optional ByRef bDirectFormat As Boolean = True) As Boolean

        Dim CUTNum As String()
        Dim i As Int32
        Dim defPoint As Int32 = iDecimalPoint

        ' Only these exact runtime type names are handled, so subclasses of them and other
        ' controls are left untouched; Text is reached by late binding.
        Select Case sender.GetType.ToString
            Case "DrateTix.FMerge_NumberBox", "DrateTix.FMerge_DataGridViewEntry+FnumberboxCell+FNumberBoxEditingControl" _
                    , "DrateTix.FMerge_NumberBox_ext", "System.Windows.Forms.TextBox"
                Try
                    If Len(sender.Text) > 0 Then
                        CUTNum = Split(Trim(sender.Text), ".")

                        ' For "1." the last piece is empty, so the loop body never runs and
                        ' nothing is formatted or reported.
                        If CUTNum.Length > 1 Then
                            defPoint = CUTNum(CUTNum.Length - 1).Length()
                            ' At step i the piece is exactly i characters long, so Substring(i -
                            ' 1) is its last character, and trailing zeros are removed until a
                            ' nonzero digit ends the loop. Example: "1234.500" drops two zeros,
                            ' stops at 5 and formats with N1 as "1,234.5" where the culture groups
                            ' with commas.
                            For i = CUTNum(CUTNum.Length - 1).Length() To 1 Step -1
                                If CUTNum(CUTNum.Length - 1).Substring(i - 1) = "0" Then
                                    CUTNum(CUTNum.Length - 1) = CUTNum(CUTNum.Length - 1).Remove(i - 1, 1)
                                    If CUTNum(CUTNum.Length - 1) > "" Then
                                        defPoint = CUTNum(CUTNum.Length - 1).Length()
                                    Else
                                        ' Every decimal was zero, as in "1.000", so the number is
                                        ' shown with N0 as "1".
                                        defPoint = 0
                                        If bDirectFormat Then
                                            sender.Text = CDbl(sender.Text).ToString("N" & defPoint)
                                        Else
                                            ' With bDirectFormat False the text stays as typed and
                                            ' the caller receives the decimal count instead.
                                            iDecimalPoint = defPoint
                                        End If

                                    End If
                                Else
                                    If bDirectFormat Then
                                        sender.Text = CDbl(sender.Text).ToString("N" & defPoint)
                                    Else
                                        iDecimalPoint = defPoint
                                    End If

                                    Exit For

                                End If

                            Next
                        Else

                            ' No dot at all, so the value is formatted as an integer, "1234"
                            ' becoming "1,234".
                            defPoint = 0
                            If bDirectFormat Then
                                sender.Text = CDbl(sender.Text).ToString("N" & defPoint)
                            Else
                                iDecimalPoint = defPoint
                            End If

                        End If

                    End If
                Catch ex As Exception
                    ' Text that CDbl cannot read, such as "1.2.3" or "abc", is replaced with "0".
                    sender.Text = "0"
                End Try
        End Select
    End Function

    Public Shared Function gf_NumBoxFormatNumber(ByRef sender As Object) As Object

        Dim CUTNum As String()
        Dim i As Int32
        dim sText as string
        Dim defPoint As Int32

        ' The input is the result by default, so empty input comes back unchanged.
        gf_NumBoxFormatNumber = sender

        Try
            If Len(sender) > 0 Then
                sText = sender
                CUTNum = Split(Trim(sText), ".")

                If CUTNum.Length > 1 Then
                    defPoint = CUTNum(CUTNum.Length - 1).Length()
                    For i = CUTNum(CUTNum.Length - 1).Length() To 1 Step -1
                        If CUTNum(CUTNum.Length - 1).Substring(i - 1) = "0" Then
                            CUTNum(CUTNum.Length - 1) = CUTNum(CUTNum.Length - 1).Remove(i - 1, 1)
                            If CUTNum(CUTNum.Length - 1) > "" Then
                                defPoint = CUTNum(CUTNum.Length - 1).Length()

                            Else
                                defPoint = 0
                                sender = CDbl(sender).ToString("N" & defPoint)
                                gf_NumBoxFormatNumber = sender

                            End If
                        Else
                            sender = CDbl(sender).ToString("N" & defPoint)
                            gf_NumBoxFormatNumber = sender
                            Exit For
                        End If

                    Next
                Else

                    ' defPoint was never set on this path, so it is still 0 and the value is
                    ' formatted as an integer.
                    sender = CDbl(sender).ToString("N" & defPoint)
                    gf_NumBoxFormatNumber = sender
                End If


            End If
        Catch ex As Exception
            ' Unparseable input returns "0", while sender keeps its old value because the failing
            ' CDbl runs before any assignment.
            gf_NumBoxFormatNumber = "0"
        End Try
    End Function


End Class

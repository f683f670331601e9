''' <summary>
''' Holds application-wide settings: number and date format strings, a numeric box length limit, the
''' current theme, and the shared splash form. BackgroundProcessBar creates a fresh Animated form
''' and shows it modally, so the caller blocks until that form closes itself, and any error is
''' swallowed. The ContentAlignment masks combine flag values so one bitwise test covers a whole row
''' or column.
''' </summary>
Module globalModule

    'Template Configuration File
    Public MimetiaDecimalFormat As String = "###,###,###,###,###,##0.000"
    Public MimetiaIntegerFormat As String = "###,###,###,###,###,##0"
    Public MimetiaDateFormat As String = "dd/MM/yyyy"

    ''' <summary>
    ''' Declared as String, so the integer 15 is stored as the text "15".
    ''' </summary>
    Public MaxLenNumberBox As String = 15 'Set Maximum Lenght for Number Box

    Public ControlTheme As clsLoadTheme.ThemeLayout
    Public SplashFrom As Animated


    Public Sub BackgroundProcessBar()
        'Set Parent for MDIchild but set it null for Standalone.
        Try

            SplashFrom = New Animated
            SplashFrom.Parent = Nothing
            ' ShowDialog returns only when the Animated form closes, which its timer does once the
            ' spinner is inactive.
            SplashFrom.ShowDialog()
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' ContentAlignment members are separate bit flags, so a test such as (align And anyRight)
    ''' &lt;&gt; 0 is true for any right-aligned value.
    ''' </summary>
    Public anyRight As ContentAlignment = ContentAlignment.BottomRight Or ContentAlignment.MiddleRight Or ContentAlignment.TopRight
    Public anyTop As ContentAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight
    Public anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight
    Public anyCenter As ContentAlignment = ContentAlignment.BottomCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.TopCenter
    Public anyMiddle As ContentAlignment = ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight

End Module

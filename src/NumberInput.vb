''' <summary>
''' Keeps a text input numeric by filtering keystrokes and then reformatting its own text. KeyPress
''' admits digits, backspace, one dot when decimal input is on, and a minus only into an empty box,
''' and it can turn Enter into a Tab. TextChanged then removes commas and, when grouping is on,
''' rebuilds the text with thousands separators and up to UseFloatBelowZeroSize decimal digits. The
''' Use* properties are read on each event, so a change takes effect at the next keystroke or text
''' change.
''' </summary>
Public Class NumberInput

    Private _bUseCommaFlag As Boolean = True
    Private _bUseEnterKey As Boolean = True
    Private _bUseFloatInput As Boolean = False
    ''' <summary>
    ''' Largest number of decimal places that formatting keeps; digits typed past it are rounded
    ''' away.
    ''' </summary>
    Private _iFloatBelowZeroSize As Integer = 2
    Private _bUseMinusInput As Boolean = True

#Region "속성&메소드"
    Public Property TextNoComma() As String
        Get
            Return Me.Text.Replace(",", "")
        End Get
        Set(ByVal Value As String)
            ' The value is assigned as given, and TextChanged formats it.
            Me.Text = Value
        End Set
    End Property
    Public Property UseFloatBelowZeroSize() As Integer
        Get
            Return _iFloatBelowZeroSize
        End Get
        Set(ByVal Value As Integer)
            _iFloatBelowZeroSize = Value
        End Set
    End Property
    Public Property UseMinusInput() As Boolean
        Get
            Return _bUseMinusInput
        End Get
        Set(ByVal Value As Boolean)
            _bUseMinusInput = Value
        End Set
    End Property
    Public Property UseFloatInput() As Boolean
        Get
            Return _bUseFloatInput
        End Get
        Set(ByVal Value As Boolean)
            _bUseFloatInput = Value
        End Set
    End Property
    Public Property UseEnterKey() As Boolean
        Get
            Return _bUseEnterKey
        End Get
        Set(ByVal Value As Boolean)
            _bUseEnterKey = Value
        End Set
    End Property
    Public Property Use1000Comma() As Boolean
        Get
            Return _bUseCommaFlag
        End Get
        Set(ByVal Value As Boolean)
            _bUseCommaFlag = Value
        End Set
    End Property
#End Region

#Region "이벤드초기화_KeyPress"
    Private Sub NumberInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Const DOT_ASC As Integer = &H2E ' 점(.)
        Const MINUS_ASC As Integer = &H2D ' 마이너스
        Const LF_ASC As Integer = &HA ' Line feed
        Const ENTER_ASC As Integer = &HD ' Enter
        Const BACKSPACE_ASC As Integer = &H8 ' Backspace

        Select Case AscW(e.KeyChar)
            Case DOT_ASC
                If _bUseFloatInput = False Then
                    e.Handled = True
                Else
                    ' Me.Text still holds the text from before this key, so a dot that is already
                    ' there blocks a second one.
                    If Me.Text.IndexOf(".") >= 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                End If
            Case MINUS_ASC
                If _bUseMinusInput = False Then
                    e.Handled = True
                Else
                    ' A minus is accepted only while the box is empty or holds only spaces, which
                    ' keeps it as the first character.
                    If Me.Text.Trim().Length > 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                End If
            Case BACKSPACE_ASC, &H30 To &H39
                e.Handled = False
            Case LF_ASC, ENTER_ASC
                If _bUseEnterKey Then
                    ' Enter is replaced by a Tab keystroke so focus moves to the next control;
                    ' marking the key handled stops the Enter itself from reaching the box.
                    System.Windows.Forms.SendKeys.Send("{TAB}")
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            Case Else
                ' Every other character is rejected, including letters and commas.
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "이벤드초기화_TextChanged"
    Private Sub NumberInput_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        Me.SuspendLayout()
        ' Commas from the previous formatting pass are removed so that the number can be parsed
        ' again.
        Dim strTemp As String = Me.Text.Replace(",", "").Trim()
        If strTemp = "" Then
            Me.Text = ""
        Else
            Dim i As Integer
            ' With grouping off, the text is left only stripped and trimmed.
            If _bUseCommaFlag Then
                Try
                    If _bUseFloatInput Then
                        Dim strEnv As String
                        ' 입력받은 마지막 문자가 . 인지를 판단..
                        If Not strTemp.Substring(strTemp.Length - 1, 1) = "." Then
                            ' The numeric format would drop a trailing dot, so it is kept in
                            ' strEnv and appended again after formatting.
                            strEnv = ""
                        Else
                            strEnv = "."
                        End If

                        Dim iDotPos As Integer = strTemp.IndexOf(".")
                        Dim iTypedSize As Integer = 0
                        ' Counts the digits typed after the dot; for example, "1234.5" gives
                        ' iDotPos 4 and iTypedSize 1.
                        If iDotPos >= 0 Then iTypedSize = strTemp.Length - iDotPos - 1

                        Dim strTemp2 As String = ""
                        ' 소숫점 아래 값이 있을경우
                        For i = 1 To _iFloatBelowZeroSize
                            ' Typed decimal places become required 0 digits and the remaining
                            ' places optional #, so zeros the user typed at the end survive; with
                            ' size 2, "1234.5" builds "0#" and "1234.50" builds "00".
                            If i <= iTypedSize Then
                                strTemp2 &= "0"
                            Else
                                strTemp2 &= "#"
                            End If
                        Next

                        ' With size 2, "1234.5" becomes "1,234.5", "1234." becomes "1,234" plus
                        ' the kept dot, and "1234.567" becomes "1,234.57" because extra places are
                        ' rounded.
                        strTemp = String.Format("{0:#,0." & strTemp2 & "}", Convert.ToDouble(strTemp))

                        strTemp &= strEnv
                    Else
                        strTemp = String.Format("{0:#,0}", Convert.ToDouble(strTemp))
                    End If
                Catch ex As Exception
                End Try
            End If
            ' If parsing failed, as with a lone "-", strTemp still holds the stripped text without
            ' formatting.
            Me.Text = strTemp
            ' Puts the caret at the end so typing keeps appending after the text has been
            ' replaced.
            Me.SelectionStart = Me.TextLength
        End If
        Me.ResumeLayout()
    End Sub
#End Region

End Class

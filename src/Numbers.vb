''' <summary>
''' Converts between inch values and feet-and-inch text such as 5' 3 1/2". StringToDouble walks the
''' string one character at a time and builds each number in shared fields. Whenever a unit mark,
''' separator, minus sign or the end of the string closes a number, it calls KeepValue, which adds
''' that number to the running inch total and resets the fields. ToFeetString does the reverse,
''' rounding to sixteenths, and DegreeString rounds angles to half degrees.
''' </summary>
Module Numbers
    Public Class Measurement
        ' Convert a measurement to a number
        Private Shared scale As Double            ' Multiplier for current digit
        Private Shared decimalplace As Double     ' So we know where to put the decimal point
        Private Shared sign As Double             ' Negate the number if this gets set to -1
        Private Shared outnum As Double           ' The number being built
        Private Shared inches As Double           ' Result
        Private Shared numerator As Double        ' Numerator of a fraction

        ' Convert a string to a number
        Public Shared Function StringToDouble(ByVal s As String) As Double
            inches = 0
            outnum = 0
            Dim x As Char
            ' Starts a fresh number. Because outnum is already zero here, this adds nothing to the
            ' total.
            KeepValue(1)
            For index As Integer = 0 To s.Length - 1
                x = s.Chars(index)
                Select Case x
                    Case "0"c To "9"c            ' Number
                        ' Before a point, scale is 10 and decimalplace is 1, so "25" builds 2 and
                        ' then 25. After a point, scale is 1 and decimalplace grows 10, 100, and
                        ' so on, so "2.5" adds 5/10.
                        outnum = outnum * scale + (Asc(x) - 48) * 1 / decimalplace
                        If decimalplace > 1 Then
                            decimalplace = decimalplace * 10
                        End If
                    Case "."c                     ' Decimal point
                        scale = 1
                        decimalplace = 10
                    Case """"c                    ' Inches
                        KeepValue(1)
                    Case "'"c                     ' Feet
                        KeepValue(12)
                    Case "/"c                     ' Fraction
                        ' The sign moves into the numerator, and the digits that follow build the
                        ' denominator in outnum. KeepValue then adds numerator/denominator.
                        numerator = outnum * sign
                        scale = 10
                        decimalplace = 1
                        sign = 1
                        outnum = 0
                    Case "-"c                     ' Negative number
                        KeepValue(1)
                        sign = -1
                    Case Else
                        KeepValue(1)
                End Select
            Next
            ' Flushes a final number that has no unit mark. "7" returns 7, and 5' 3 1/2" returns
            ' 60 + 3 + 0.5 = 63.5.
            KeepValue(1)
            Return inches
        End Function
        ' Keep a running total
        Private Shared Sub KeepValue(ByRef x As Double)
            ' A zero outnum means no number is pending, so repeated spaces or marks add nothing. A
            ' fraction whose denominator is zero is skipped as well.
            If Not outnum = 0 Then
                If Not numerator = 0 Then
                    inches += (numerator / outnum) * sign * x
                Else
                    inches += outnum * sign * x
                End If
            End If
            scale = 10
            decimalplace = 1
            sign = 1
            outnum = 0
            numerator = 0
        End Sub
        ' Convert a number to a String, for displaying on the form.
        Public Shared Function ToFeetString(ByVal x As Double, Optional ByVal y As Integer = 1) As String
            Dim feet As Double = 0
            Dim fraction As String = ""
            Dim inchesneg As String
            Dim n As Double
            If x < 0 Then
                inchesneg = "-"
                x = x * -1
            Else
                inchesneg = ""
            End If
            ' Rounds to the nearest sixteenth of an inch; 192 is the number of sixteenths per
            ' foot. With y = 0, the whole value stays in inches. For example, 63.5 gives 1016,
            ' which splits into 5 feet with 56 left, then 3.5 inches, giving 5' 3 1/2".
            n = CInt(x * 16)
            If Not y = 0 Then
                feet = Fix(n / 192)
                n = n - feet * 192
            End If
            n = n / 16
            inches = Fix(n)
            n = n - inches
            ' Multiples of 1/16 are exact in binary, so these equality tests hold. A zero
            ' remainder leaves the fraction empty.
            If n = 0.0625 Then fraction = " 1/16"
            If n = 0.125 Then fraction = " 1/8"
            If n = 0.1875 Then fraction = " 3/16"
            If n = 0.25 Then fraction = " 1/4"
            If n = 0.3125 Then fraction = " 5/16"
            If n = 0.375 Then fraction = " 3/8"
            If n = 0.4375 Then fraction = " 7/16"
            If n = 0.5 Then fraction = " 1/2"
            If n = 0.5625 Then fraction = " 9/16"
            If n = 0.625 Then fraction = " 5/8"
            If n = 0.6875 Then fraction = " 11/16"
            If n = 0.75 Then fraction = " 3/4"
            If n = 0.8125 Then fraction = " 13/16"
            If n = 0.875 Then fraction = " 7/8"
            If n = 0.9375 Then fraction = " 15/16"
            ' The return values
            If feet > 0 Then
                Return inchesneg & feet & "' " & inches & fraction & """"
            ElseIf inches > 0 Then
                Return inchesneg & inches & fraction & """"
            Else
                ' A value that rounds to zero returns only the inch mark.
                Return inchesneg & fraction & """"
            End If
        End Function

        ' Format number to a string for displaying degrees
        Public Shared Function DegreeString(ByVal deg As Double) As String
            ' Rounds to the nearest half degree: 12.3 gives Fix(25.1) / 2 = 12.5.
            deg = Fix(deg * 2 + 0.5) / 2
            Return deg.ToString & Chr(176)
        End Function
    End Class
End Module

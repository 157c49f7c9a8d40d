''' <summary>
''' Checks Numbers.Measurement reading feet, inches and fractions from text and writing inches back
''' as feet and inches.
''' </summary>
Public Class NumbersTests

    <Fact>
    Sub ReadsFeetInchesFractionsAndNegatives()
        ' 5 feet 6 1/2 inches is 5 × 12 + 6 + 0.5 = 66.5, and 61/2 is sixty-one halves; division
        ' by zero and empty text give 0.
        Assert.Equal(66.5, Numbers.Measurement.StringToDouble("5' 6 1/2"""))
        Assert.Equal(30.5, Numbers.Measurement.StringToDouble("61/2"))
        Assert.Equal(2.75, Numbers.Measurement.StringToDouble("2.75"))
        Assert.Equal(-54.0, Numbers.Measurement.StringToDouble("-5' 6"""))
        Assert.Equal(0.0, Numbers.Measurement.StringToDouble("1/0"))
        Assert.Equal(0.0, Numbers.Measurement.StringToDouble(""))
    End Sub

    <Fact>
    Sub WritesFeetAndInchesToTheNearestSixteenth()
        ' 66.53 rounds to the nearest sixteenth, 66.5, and with 0 as the second argument the value
        ' is written in inches only.
        Assert.Equal("5' 6 1/2""", Numbers.Measurement.ToFeetString(66.53))
        Assert.Equal("66 1/2""", Numbers.Measurement.ToFeetString(66.5, 0))
        Assert.Equal(" 3/16""", Numbers.Measurement.ToFeetString(0.1875))
        Assert.Equal("-1' 6""", Numbers.Measurement.ToFeetString(-18))
        Assert.Equal("""", Numbers.Measurement.ToFeetString(0))
    End Sub

End Class

Public Class I18NTests
    <Fact>
    Public Sub FormattedTextsTakeTheirInsertsInOrderAndBreakLinesAtPercentN()
        Assert.True(CQMSPInt.I18N.InitializeI18N())
        Dim s As String = CQMSPInt.I18N.ResStringFormatted("errWrongDatabase", "SAMPL", "OTHER")
        Assert.InRange(s.IndexOf("SAMPL"), 0, s.IndexOf("OTHER"))
        Assert.DoesNotContain("%", s)
        Assert.Equal("Is x here?" & vbCrLf & "OK %", CQMSPInt.I18N.FormatString("Is %1 here?%nOK %%", New Object() {"x"}, 1))
        ' A format spec between exclamation marks is dropped, and so is a % at the very end.
        Assert.Equal("x done 100", CQMSPInt.I18N.FormatString("%1!s! done 100%", New Object() {"x"}, 1))
        Assert.Null(CQMSPInt.I18N.ResStringFormatted("noSuchKey"))
    End Sub
End Class

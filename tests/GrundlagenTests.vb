' Tests of the first commit's own helpers that every job rests on: SQL text escaping and the
' password codec shared with the host's INI files.
Public Class GrundlagenTests

    <Fact>
    Public Sub ParseSQL_verdoppeltBackslashVorDemAnfuehrungszeichen()
        Assert.Equal("a\'b\\", Module_SQL.parseSQL("a'b\"))
    End Sub

    <Fact>
    Public Sub ParseSQLwhere_vervierfachtBackslash()
        Assert.Equal("a\\\\b\'", Module_SQL.parseSQLwhere("a\b'"))
    End Sub

    <Fact>
    Public Sub TpVerschluesseln_rundreiseErgibtKlartext()
        Dim geheim = Module_PasswortEnDeCode.tpVerschluesseln("wochenplan")
        Assert.NotEqual("wochenplan", geheim)
        Assert.Equal("wochenplan", Module_PasswortEnDeCode.tpEntschluesseln(geheim, False))
    End Sub

End Class

Imports ImportProduit.ucArrondi

Public Class RulesTests
    <Fact>
    Public Sub RoundingFollowsTypeDirectionAndUnit()
        ' The control is created only for its ComputeArrondiValue.
        Using arrondi As New ucArrondi()
            ' Each row holds the value, the type, the direction, the unit digit and the expected
            ' result. None keeps two decimals, Demi rounds to halves, Dixieme to tenths and Euro
            ' to whole units. Unite reaches a price ending in the unit digit, for example 47 to 49
            ' or 39. EuroZeroCinq rounds to multiples of 5.
            Dim cases(,) As Object = {
                {12.3456, TypeArrondi.None, SensArrondi.Proche, 0, 12.35},
                {12.3, TypeArrondi.Demi, SensArrondi.Proche, 0, 12.5}, {12.2, TypeArrondi.Demi, SensArrondi.Proche, 0, 12.0}, {12.8, TypeArrondi.Demi, SensArrondi.Proche, 0, 13.0},
                {12.6, TypeArrondi.Demi, SensArrondi.Inferieur, 0, 12.5}, {12.49, TypeArrondi.Demi, SensArrondi.Inferieur, 0, 12.0},
                {12.01, TypeArrondi.Demi, SensArrondi.Superieur, 0, 12.5}, {12.51, TypeArrondi.Demi, SensArrondi.Superieur, 0, 13.0}, {12.0, TypeArrondi.Demi, SensArrondi.Superieur, 0, 12.0},
                {12.34, TypeArrondi.Dixieme, SensArrondi.Proche, 0, 12.3}, {12.39, TypeArrondi.Dixieme, SensArrondi.Inferieur, 0, 12.3}, {12.31, TypeArrondi.Dixieme, SensArrondi.Superieur, 0, 12.4},
                {0.8 * 1.5, TypeArrondi.Dixieme, SensArrondi.Superieur, 0, 1.2}, {1.4 * 1.5, TypeArrondi.Dixieme, SensArrondi.Inferieur, 0, 2.1},
                {12.6, TypeArrondi.Euro, SensArrondi.Proche, 0, 13.0}, {12.9, TypeArrondi.Euro, SensArrondi.Inferieur, 0, 12.0}, {12.1, TypeArrondi.Euro, SensArrondi.Superieur, 0, 13.0},
                {47.0, TypeArrondi.Unite, SensArrondi.Proche, 9, 49.0}, {47.0, TypeArrondi.Unite, SensArrondi.Inferieur, 9, 39.0}, {41.0, TypeArrondi.Unite, SensArrondi.Superieur, 9, 49.0},
                {22.0, TypeArrondi.EuroZeroCinq, SensArrondi.Proche, 0, 20.0}, {23.0, TypeArrondi.EuroZeroCinq, SensArrondi.Proche, 0, 25.0}, {28.0, TypeArrondi.EuroZeroCinq, SensArrondi.Proche, 0, 30.0},
                {27.0, TypeArrondi.EuroZeroCinq, SensArrondi.Inferieur, 0, 25.0}, {21.0, TypeArrondi.EuroZeroCinq, SensArrondi.Superieur, 0, 25.0}, {26.0, TypeArrondi.EuroZeroCinq, SensArrondi.Superieur, 0, 30.0}}
            For i As Integer = 0 To cases.GetLength(0) - 1
                ' The results are compared to 6 decimal places.
                Assert.Equal(CDbl(cases(i, 4)), arrondi.ComputeArrondiValue(CDbl(cases(i, 0)), CType(cases(i, 1), TypeArrondi), CType(cases(i, 2), SensArrondi), CInt(cases(i, 3))), 6)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ProcValuesAreWrittenAsOneLineAndReadBack()
        ' No connection is given; writing and reading the values needs none.
        Using proc As New cProcExec("AddArticle", Nothing, Nothing), stream As New IO.MemoryStream()
            proc.AddParam("idArt", 12L)
            proc.AddParam("codeB", "4006381333931", 15, ParameterDirection.Input)
            proc.AddParam("idLong", DBNull.Value)
            ' The output parameter is given Nothing as its value.
            proc.AddParam("nomMod", Nothing, 25, ParameterDirection.Output)
            Dim writer As New IO.StreamWriter(stream)
            proc.WriteProcValues(writer)
            writer.Flush()
            Dim line As String = System.Text.Encoding.UTF8.GetString(stream.ToArray()).TrimEnd()
            ' The separator is taken as the character just after the procedure name.
            Dim sep As Char = line("AddArticle".Length)
            ' The line is the procedure name and each value in order. A null value and the output
            ' parameter's Nothing are both written as "{System.DBNull}", and the line ends with a
            ' separator.
            Assert.Equal(String.Join(sep, "AddArticle", "12", "4006381333931", "{System.DBNull}", "{System.DBNull}", ""), line)

            ' The values are changed first, so the assertions below show that reading the line
            ' restores them.
            proc.ChangeParamValue("idArt", 0L)
            proc.ChangeParamValue("codeB", "")
            proc.ChangeParamValue("idLong", 3)
            Assert.True(proc.ReadProcValues(line))
            Assert.Equal(12L, proc.GetLongParamValue("idArt"))
            Assert.Equal("4006381333931", proc.GetStrParamValue("codeB"))
            ' The "{System.DBNull}" text is read back as DBNull.
            Assert.Equal(DBNull.Value, proc.GetParamValue("idLong"))

            ' A line for another procedure, or one with too few fields, is refused.
            Assert.False(proc.ReadProcValues(line.Replace("AddArticle", "UpdateEAN")))
            Assert.False(proc.ReadProcValues(String.Join(sep, "AddArticle", "12", "4006381333931", "")))
            Assert.Equal(12L, proc.GetLongParamValue("idArt"))
        End Using
    End Sub
End Class

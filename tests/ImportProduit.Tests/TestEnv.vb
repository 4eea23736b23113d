Imports System.Data.SqlClient
Imports ImportProduit.My

' The tests share the program's settings and its windows: they run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The settings and database of a test: the default settings, the SQL Server stand-in that the
''' test command started (IMPORTPRODUIT_TEST_SERVER) and a database of the test's own, made fresh
''' by the stand-in at the first connection.
''' </summary>
Public Module TestEnv
    ''' <summary>The models with their sub-category, category, supplier and criteria; the articles.</summary>
    Public Const ModelsWithCriteria As String = "SELECT m.nom, s.nom, c.nom, f.raison_sociale, (SELECT group_concat(k.nom) FROM Mod_Crit mc JOIN Critere k ON k.id = mc.idCrit WHERE mc.idMod = m.id) FROM Model m JOIN SousCategorie s ON s.id = m.idSCat JOIN Categorie c ON c.id = s.idcat JOIN FournMag f ON f.id = m.idFourn ORDER BY m.nom"
    Public Const Articles As String = "SELECT m.nom, a.codeB, c.nom, t.nom, a.dernierPA, a.pv FROM Article a JOIN Model m ON m.id = a.idMod JOIN Couleur c ON c.id = a.idCoul JOIN Taille t ON t.id = a.idTail ORDER BY a.codeB"

    Public ReadOnly Property Server As String = Environment.GetEnvironmentVariable("IMPORTPRODUIT_TEST_SERVER")

    Public Sub FreshSettings()
        MySettings.Default.Reset()
        MySettings.Default.DBServer = Server
        MySettings.Default.DBName = "T" & Guid.NewGuid().ToString("N")
    End Sub

    ''' <summary>
    ''' Fresh settings for a file whose columns are model, category, sub-category, supplier,
    ''' criteria, EAN, colour, size, purchase price and sale price.
    ''' </summary>
    Public Sub TenColumnSettings()
        FreshSettings()
        With MySettings.Default
            .ModelPos = "1" : .CategPos = "2" : .SousCategPos = "3" : .FournPos = "4" : .CritPos = "5"
            .EANPos = "6" : .CouleurPos = "7" : .TaillePos = "8" : .PAPos = "9" : .PVPos = "10"
        End With
    End Sub

    Public Function ConnectionString() As String
        Return String.Format("Data Source={0};Initial Catalog={1};User ID=admin;Password=x", MySettings.Default.DBServer, MySettings.Default.DBName)
    End Function

    ''' <summary>Runs a query on the test's database and gives its rows, each as its values joined by "|".</summary>
    Public Function Query(ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using cx As New SqlConnection(ConnectionString()), cmd As New SqlCommand(sql, cx)
            cx.Open()
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    rows.Add(String.Join("|", values))
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>Writes a file of the test's own and gives its path.</summary>
    Public Function WriteFile(ByVal ParamArray lines() As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "import" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function
End Module

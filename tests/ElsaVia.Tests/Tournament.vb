Imports System.Data.Common

''' <summary>The demo tournament database of stubs/, loaded afresh, and rows a test adds to it.</summary>
Friend Module Tournament
    Private ReadOnly Factory As DbProviderFactory = DbProviderFactories.GetFactory("MySql.Data.MySqlClient")
    Private Const Server As String = "server=127.0.0.1; user id=root; password=alderix; port=3306"
    Private Const Result As String = "11=7,9=11,11=5,11=8"

    Public Sub Load()
        Execute(File.ReadAllText(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "stubs", "alderix_demo.sql")), Nothing, "")
    End Sub

    ''' <summary>Runs SQL whose values come as parameters @p0, @p1, ...</summary>
    Public Sub Execute(sql As String, values As Object(), Optional database As String = "alderix_demo")
        Using connection = Factory.CreateConnection()
            connection.ConnectionString = Server & If(database = "", "", "; database=" & database)
            connection.Open()
            Using command = connection.CreateCommand()
                command.CommandText = sql
                For i = 0 To If(values Is Nothing, -1, values.Length - 1)
                    Dim parameter = command.CreateParameter()
                    parameter.ParameterName = "@p" & i
                    parameter.Value = values(i)
                    command.Parameters.Add(parameter)
                Next
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub AddType(id As Integer, kind As Integer, koSize As Integer, Optional third As Integer = 0, Optional trost As Integer = 0,
                       Optional komplett As Integer = 0, Optional system As Integer = 0, Optional koRounds As Integer = 0)
        Execute("INSERT INTO type (Type_Id, Type_Kind, Type_KOSize, Type_Name, Type_PrintName, Type_Sex, Type_DritterPlatz, Type_Trostrunde, Type_KomplettKO, Type_Syst_ID, Type_KORounds) " &
                "VALUES (@p0, @p1, @p2, @p3, @p3, 'M', @p4, @p5, @p6, @p7, @p8)", {id, kind, koSize, "Klasse " & id, third, trost, komplett, system, koRounds})
    End Sub

    ''' <summary>Demo players 1 to 14 in turn, so match m of a first round has players 2m-1 and 2m (mod 14).</summary>
    Public Function Player(n As Integer) As Integer
        Return (n - 1) Mod 14 + 1
    End Function

    ''' <summary>A played match: the first player wins 3:1; player 0 is an empty place.</summary>
    Public Function AddMatch(type As Integer, group As Integer, nr As Integer, player1 As Integer, player2 As Integer, Optional winner As Integer = -1,
                             Optional parent As Integer = 0, Optional teamSystemMatch As Integer = 0) As Integer
        Static id As Integer = 10000
        id += 1
        Execute("INSERT INTO matches (Matc_ID, Matc_Type_ID, Matc_Grou_ID, Matc_Nr, Matc_Play1_ID, Matc_Play2_ID, Matc_Winner_ID, Matc_Sets1, Matc_Sets2, Matc_Result, Matc_ResultRaw, Matc_Parent_ID, Matc_TeSM_ID) " &
                "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, 3, 1, '3:1', @p7, @p8, @p9)", {id, type, group, nr, player1, player2, If(winner = -1, player1, winner), Result, parent, teamSystemMatch})
        Return id
    End Function

    ''' <summary>A whole knockout of the given size in round*1000+match numbering; the first player of each match wins.</summary>
    Public Sub AddKnockout(type As Integer, size As Integer, Optional group As Integer = 999)
        Dim rounds = CInt(Math.Log(size, 2))
        For round = rounds To 1 Step -1
            For m = 1 To CInt(2 ^ (round - 1))
                ' The winner of match m comes through every round from the first one.
                Dim first = (m - 1) * CInt(2 ^ (rounds - round + 1)) + 1
                AddMatch(type, group, round * 1000 + m, Player(first), Player(first + CInt(2 ^ (rounds - round))))
            Next
        Next
    End Sub
End Module

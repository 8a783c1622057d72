Imports System.Data.SqlClient

' Starts the SQL Server stand-in for this test run, on a free port with a data folder of its own,
' and points the program's settings file at it.
Public Module Db
    Private ReadOnly server As Process = StartServer()
    Public ReadOnly Location As String = "127.0.0.1," & Port

    Private mPort As Integer
    Public ReadOnly Property Port As Integer
        Get
            Return mPort
        End Get
    End Property

    Private Function StartServer() As Process
        Dim exe = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "SqlServer.exe")
        Dim info As New ProcessStartInfo("mono", """" & exe & """ --port 0 --no-browser --data """ & Path.Combine(Ui.Folder, "db") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Dim p = Process.Start(info)
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not p.HasExited Then p.Kill()
        ' It says "listening on 127.0.0.1:PORT, ..." once it listens.
        Dim line As String
        Do
            line = p.StandardOutput.ReadLine()
        Loop Until line Is Nothing OrElse line.StartsWith("listening on")
        mPort = Integer.Parse(Text.RegularExpressions.Regex.Match(line, ":(\d+)").Groups(1).Value)
        Return p
    End Function

    ' Writes C:\DBSetting.xml for a server location.
    Public Sub WriteSetting(location As String)
        File.WriteAllText(Path.Combine(Ui.Folder, "C:\DBSetting.xml"),
            "<?xml version=""1.0""?><DBLocationClass><strDBLocation>" & location & "</strDBLocation></DBLocationClass>")
    End Sub

    ' The database setup through the menu's own dialog, on this run's server (and in a settings file
    ' of another name, where given); returns its messages.
    Public Function Setup(Optional location As String = Nothing, Optional settings As String = Nothing) As List(Of String)
        Dim seen = Ui.Answer(Sub() Ui.Forms.frmMenu.データベース設定dToolStripMenuItem.PerformClick(),
                             Sub(f)
                                 Dim dialog = DirectCast(f, seltetra.DBSetting)
                                 If settings IsNot Nothing Then dialog.txtXMLDirectory.Text = settings
                                 dialog.txtDBLocation.Text = If(location, Db.Location)
                                 dialog.btn設定.PerformClick()
                                 If dialog.Visible Then dialog.Close()
                             End Sub,
                             Ui.OK)
        SqlConnection.ClearAllPools()
        Return seen
    End Function

    Public ReadOnly Tables As String() = {"レセ患者基本情報", "レセ患者登録", "レセ来局情報", "レセ来局予測データ", "レセ全患者来局予測データ", "レセ非営業日", "レセコメントマスター", "レセ患者コメント"}

    ' Points the settings file at this run's server and empties RDB's tables (made once a run
    ' through the database dialog), for a test's own data.
    Public Sub Ready()
        If Not File.Exists(Path.Combine(Ui.Folder, "db", "RDB.sqlite")) Then Setup()
        WriteSetting(Location)
        For Each table In Tables
            Execute("DELETE FROM " & table)
        Next
    End Sub

    ' Runs SQL on RDB, for a test's own data.
    Public Function Execute(sql As String, ParamArray values() As Object) As Integer
        Return Command(sql, values, Function(cmd) cmd.ExecuteNonQuery())
    End Function

    ' Reads one value from RDB.
    Public Function Scalar(sql As String, ParamArray values() As Object) As Object
        Return Command(sql, values, Function(cmd) cmd.ExecuteScalar())
    End Function

    Private Function Command(Of T)(sql As String, values() As Object, use As Func(Of SqlCommand, T)) As T
        Using con As New SqlConnection("Data Source=" & Location & ";Initial Catalog=RDB;Integrated Security=true"),
              cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            con.Open()
            Return use(cmd)
        End Using
    End Function
End Module

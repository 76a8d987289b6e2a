' Drives the running site as the navigation tree does, and reads its database and the mail server stand-in's output
Public Module Site

    Const Page As String = "http://127.0.0.1:8080/navigation/processnode.aspx"
    ReadOnly Root As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../")

    ' Signs the user in through the sign-in stand-in, loads the page, sets the fields (name, value, ...) and posts back through the button
    Public Sub PostBack(ByVal UserID As String, ByVal Button As String, ByVal ParamArray Fields() As String)
        Using Client As New HttpClient
            Client.GetAsync("http://127.0.0.1:8080/signin.aspx?UserID=" & UserID).Result.EnsureSuccessStatusCode()
            Dim Form As New Dictionary(Of String, String)
            For Each Hidden As Match In Regex.Matches(Client.GetStringAsync(Page).Result, "type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]*)""")
                Form(Hidden.Groups(1).Value) = Hidden.Groups(2).Value
            Next
            Form("__EVENTTARGET") = Button
            For i As Integer = 0 To Fields.Length - 1 Step 2
                Form(Fields(i)) = Fields(i + 1)
            Next
            Client.PostAsync(Page, New FormUrlEncodedContent(Form)).Result.EnsureSuccessStatusCode()
        End Using
    End Sub

    ' Drops the source node onto the destination node as the tree does, signed in as test1
    Public Sub Drop(ByVal Source As String, ByVal SourceText As String, ByVal SourcePrivate As String, ByVal SourceFolder As String, ByVal SourcePropagate As String, ByVal Dest As String, ByVal DestText As String, ByVal DestPropagate As String)
        PostBack("test1", "ProcessNodeDropButton", "SourceNodeValue", Source, "SourceNodeText", SourceText, "SourceNodePrivate", SourcePrivate, "SourceNodeFolder", SourceFolder,
                 "SourceNodePropagatePermissions", SourcePropagate, "DestNodeValue", Dest, "DestNodeText", DestText, "DestNodePropagatePermissions", DestPropagate)
    End Sub

    ' The first column of the rows that the SQL selects, joined by ","
    Public Function Cells(ByVal SQL As String) As String
        Using conn As New SqliteConnection("Data Source=" & Root & "src/App_Data/app.db")
            conn.Open()
            Dim Reader As SqliteDataReader = New SqliteCommand(SQL, conn).ExecuteReader()
            Dim Values As New List(Of String)
            While Reader.Read()
                Values.Add(Reader(0).ToString)
            End While
            Return String.Join(",", Values)
        End Using
    End Function

    Public Function Mail() As String
        Return IO.File.ReadAllText(Root & "run/mail.log")
    End Function

End Module

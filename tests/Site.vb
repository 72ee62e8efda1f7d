<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'******* DRIVES THE PAGE ON THE STARTED SITE OVER HTTP AS A BROWSER DOES
Public Class Site
    Public Shared ReadOnly Url As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("HTTP_PORT"), "8080") & "/IP_Package_Selection.aspx"
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Html As String
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Sub Open(Optional ByVal query As String = "")
        Read(_client.GetAsync(Url & query).Result)
    End Sub

    '******* POSTS THE FORM BACK WITH THE CLICKED SUBMIT BUTTON
    Public Sub Click(ByVal button As String)
        Fields(button) = button
        Read(_client.PostAsync(Url, New FormUrlEncodedContent(Fields)).Result)
    End Sub

    '******* POSTS THE FORM BACK AS __doPostBack(target) DOES
    Public Sub PostBack(ByVal target As String)
        Fields("__EVENTTARGET") = target
        Read(_client.PostAsync(Url, New FormUrlEncodedContent(Fields)).Result)
    End Sub

    Private Sub Read(ByVal response As HttpResponseMessage)
        Html = response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim type As String = Attribute(input.Value, "type")
            If type <> "submit" AndAlso type <> "button" Then Fields(Attribute(input.Value, "name")) = Attribute(input.Value, "value")
        Next
    End Sub

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(tag, " " & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    '******* WHAT THE PAGE SHOWS THROUGH ShowError(title, message)
    Public Function Messages() As List(Of String)
        Return Regex.Matches(Html, "ShowError\('[^']*','([^']*)'").Select(Function(m) m.Groups(1).Value).ToList
    End Function

    '******* ONE HIDDEN FIELD OF EACH ROW OF THE PACKAGE LIST, IN ORDER
    Public Function Rows(ByVal field As String) As List(Of String)
        Return Fields.Where(Function(f) f.Key.StartsWith("rptPackage$") AndAlso f.Key.EndsWith("$" & field)).Select(Function(f) f.Value).ToList
    End Function

    '******* CALLS A PAGE METHOD WITH ITS paramData, AS ScriptManager's PageMethods DO
    Public Shared Function PageMethod(ByVal name As String, ByVal paramData As String) As String
        Using client As New HttpClient
            Dim body As New StringContent("{""paramData"":" & paramData & "}", Text.Encoding.UTF8, "application/json")
            Return client.PostAsync(Url & "/" & name, body).Result.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
        End Using
    End Function
End Class

'******* ROWS IN THE SITE'S DATABASE: PACKAGES TP1 TO TP3 AT ROOM TYPE TRT, AND A PATIENT OF EACH TEST
Public Module Db
    Public Function Exec(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using con As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Port=5432;Database=cas;Username=cas;Password=cas")
            con.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    '******* A PATIENT ADMITTED 01/12/2026 TO ROOM TYPE TRT WITH PACKAGE TP1, DISCHARGED 05/12/2026; THE ADMISSION IS "I" & THE PATIENT NUMBER
    Public Function NewPatient(Optional ByVal discharged As Boolean = True) As String
        Dim ptNo As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Exec("INSERT INTO package VALUES ('TP1', 'Test Package 1', 25000), ('TP2', 'Test Package 2', 4000), ('TP3', 'Test Package 3', 1500) ON CONFLICT DO NOTHING;" &
             "INSERT INTO package_rate VALUES ('TP1', 'TRT', 24000), ('TP2', 'TRT', 3800), ('TP3', 'TRT', 1400) ON CONFLICT DO NOTHING;" &
             "INSERT INTO patient (pt_no, salutn, ptc_ptname, ptd_dob) VALUES (@p0, 'Ms', 'ANNA VARGHESE', '1990-03-15');" &
             "INSERT INTO admission VALUES ('I' || @p0, 'H1', @p0, '2026-12-01 10:00', @p1, 'B7', NULL, 'TRT', NULL, NULL, 'TP1')",
             ptNo, If(discharged, CType(New Date(2026, 12, 5, 12, 0, 0), Object), DBNull.Value))
        Return ptNo
    End Function

    Public Sub SavePackage(ByVal ptNo As String, ByVal slno As Integer, ByVal pkCode As String, ByVal amount As Decimal)
        Exec("INSERT INTO patient_package VALUES ('I' || @p0, @p1, @p2, @p0, '2026-12-02', 2, '2026-12-03', @p3, @p3, 0)", ptNo, slno, pkCode, amount)
    End Sub
End Module

' Stand-in for the application-volume manager server and its cloud service, so that the toolbox
' can be run and tested on this machine. It is not the real product: it answers the calls that
' src/ makes, in the shapes that src/ parses, on the inventory of data.json, which it keeps and
' changes in memory until it is restarted. Started by start.sh.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.Encodings.Web
Imports System.Text.Json
Imports System.Text.Json.Nodes
Imports Microsoft.AspNetCore.Builder
Imports Microsoft.AspNetCore.Hosting
Imports Microsoft.AspNetCore.Http
Imports Microsoft.Extensions.DependencyInjection
Imports Microsoft.Extensions.Logging

Module Program
    Private data As JsonObject
    Private ReadOnly gate As New Object
    Private ReadOnly serverlog As New List(Of String)
    Private ReadOnly sessions As New HashSet(Of String)      ' _session_id (cv_api) and xmp_session / wem_session (xmp)
    Private ReadOnly redemptions As New HashSet(Of String)   ' /api/login/login -> /api/login
    Private ReadOnly jwts As New HashSet(Of String)          ' /api/login -> cloud /xmp/system/sessions
    Private ReadOnly authorizations As New HashSet(Of String) ' cloud session -> dt-rest
    Private ReadOnly json As New JsonSerializerOptions With {.Encoder = JavaScriptEncoder.UnsafeRelaxedJsonEscaping}

    ' args: data.json cert.pem key.pem
    Sub Main(args As String())
        data = JsonNode.Parse(File.ReadAllText(args(0))).AsObject()
        Dim version = Environment.GetEnvironmentVariable("STUB_VERSION")
        If Not String.IsNullOrEmpty(version) Then data("version") = version
        FillFileShare()
        Dim cert = X509Certificate2.CreateFromPemFile(args(1), args(2))
        Dim ports As New List(Of Integer) From {443}
        If S(data, "version").StartsWith("3.") Then ports.Add(3443)
        Dim builder = WebApplication.CreateBuilder()
        builder.Logging.ClearProviders()
        builder.WebHost.ConfigureKestrel(
            Sub(o)
                For Each port In ports
                    o.Listen(IPAddress.Loopback, port, Sub(l) l.UseHttps(cert))
                    o.Listen(IPAddress.IPv6Loopback, port, Sub(l) l.UseHttps(cert))
                Next
            End Sub)
        ' Like a web server, it compresses a reply when the request asks for that.
        builder.Services.AddResponseCompression(Sub(o) o.EnableForHttps = True)
        Dim app = builder.Build()
        app.UseResponseCompression()
        app.Run(AddressOf Handle)
        System.Console.WriteLine("stand-in server " & S(data, "version") & " on " & String.Join(", ", ports))
        app.Run()
    End Sub

    ' Creates each stack's .vmdk, .vhd and .json files in the file share folder.
    Private Sub FillFileShare()
        Dim share = S(data("file_share"), "path")
        Directory.CreateDirectory(share)
        For Each st In data("stacks").AsArray()
            Dim stem = Path.GetFileNameWithoutExtension(S(st, "file"))
            For Each ext In {".vmdk", ".vhd", ".json"}
                File.WriteAllText(Path.Combine(share, stem & ext), S(st, "name") & ext & vbLf)
            Next
        Next
    End Sub

    Private Async Function Handle(ctx As HttpContext) As Task
        Dim body = Await New StreamReader(ctx.Request.Body).ReadToEndAsync()
        Dim reply As (status As Integer, text As String)
        SyncLock gate
            Try
                reply = Route(ctx, body)
            Catch ex As Exception
                reply = (400, Obj("error", ex.Message.Replace(":", "")))
            End Try
            serverlog.Add(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & ctx.Request.Method & " " &
                          ctx.Request.Path.Value & " " & reply.status)
        End SyncLock
        ctx.Response.StatusCode = reply.status
        ctx.Response.ContentType = If(reply.text.StartsWith("{") OrElse reply.text.StartsWith("["), "application/json", "text/plain")
        Await ctx.Response.WriteAsync(reply.text)
    End Function

    Private Function Route(ctx As HttpContext, body As String) As (Integer, String)
        Dim method = ctx.Request.Method
        Dim p = ctx.Request.Path.Value.TrimEnd("/"c)
        Dim q = ctx.Request.Query
        Select Case method & " " & p
            Case "POST /cv_api/sessions" : Return SignIn(ctx, body, "_session_id")
            Case "POST /xmp/system/sessions"
                If ctx.Request.Cookies.ContainsKey("jwt") Then Return CloudSession(ctx, body)
                Return SignIn(ctx, body, "xmp_session")
            Case "POST /api/login/login" : Return CloudLogin(ctx, body)
            Case "POST /api/login" : Return CloudRedeem(body)
        End Select

        If p.StartsWith("/dt-rest/") Then
            If Not authorizations.Contains(ctx.Request.Headers("Authorization").ToString().Trim()) Then Return (403, Obj("error", "Forbidden"))
            Return DtRest(p)
        End If
        Dim names = If(p.StartsWith("/xmp/"), {"xmp_session", "wem_session"}, {"_session_id"})
        If Not names.Any(Function(n) sessions.Contains(If(ctx.Request.Cookies(n), ""))) Then Return (403, Obj("error", "Forbidden"))

        Dim parts = p.Split("/"c)
        Select Case method & " " & p
            Case "GET /cv_api/version" : Return (200, Obj("version", S(data, "version")))
            Case "GET /log" : Return (200, String.Join(vbLf, serverlog) & vbLf)
            Case "GET /activity/server_tail" : Return (200, String.Join(vbLf, serverlog.Skip(Math.Max(0, serverlog.Count - 20))) & vbLf)
            Case "GET /cv_api/online_entities" : Return (200, Ser(New With {.online = New With {.records = Online()}}))
            Case "GET /cv_api/attachments" : Return (200, Ser(New With {.attachments = AttachmentRows()}))
            Case "GET /cv_api/writables" : Return (200, Ser(New With {.datastores = New With {.writable_volumes = Writables()}}))
            Case "POST /cv_api/volumes/delete" : Return DeleteVolumes(q("volumes[]"))
            Case "POST /cv_api/writables/disable" : Return SetStatus(q("volumes[]"), "disabled")
            Case "POST /cv_api/writables/enable" : Return SetStatus(q("volumes[]"), "enabled")
            Case "GET /cv_api/writables/grow", "POST /cv_api/writables/grow" : Return Grow(q("volumes[]"), CInt(q("size_mb").ToString()))
            Case "GET /xmp/workspace/application_packages" : Return (200, Listing(data("stacks").AsArray().Select(AddressOf StackRow)))
            Case "GET /xmp/workspace/applications" : Return (200, Listing(data("applications").AsArray().Select(AddressOf AppRow)))
            Case "GET /xmp/workspace/assignments" : Return (200, Listing(Assignments()))
            Case "GET /xmp/workspace/operating_systems"
                Return (200, Listing(data("operating_systems").AsArray().Select(Function(o) New With {.id = I(o, "id"), .name = S(o, "name")})))
            Case "GET /xmp/workspace/services" : Return (200, Listing(data("services").AsArray().Select(AddressOf ServiceRow)))
        End Select
        If parts.Length = 5 AndAlso p.StartsWith("/xmp/workspace/application_packages/") Then
            Dim st = Find("stacks", parts(4))
            If st Is Nothing Then Return (404, Obj("error", "Not found"))
            If method = "DELETE" Then
                data("stacks").AsArray().Remove(st)
                For Each a In AppsOf(st) : data("applications").AsArray().Remove(a) : Next
                Return (200, "{""status"":""ok"",""took"":1,""data"":" & Ser(New With {.id = I(st, "id"), .name = S(st, "name")}) &
                        ",""identity"":" & Ser(S(st, "name")) & ",""enabled"":false}")
            End If
            Return (200, Listing(PackageDetail(st)))
        End If
        If method = "GET" AndAlso parts.Length = 5 AndAlso p.StartsWith("/xmp/workspace/services/") Then
            Dim sv = Find("services", parts(4))
            If sv Is Nothing Then Return (404, Obj("error", "Not found"))
            Return (200, Listing(ServiceDetail(sv)))
        End If
        If method = "POST" AndAlso parts.Length = 6 AndAlso p.StartsWith("/xmp/file_share/file_shares/") AndAlso parts(5) = "import" Then
            If parts(4) <> S(data("file_share"), "id") Then Return (404, Obj("error", "Not found"))
            ' The import only stamps last_sync with the current time. The .vmdk, .vhd and .json
            ' files that FillFileShare wrote are never read, and no stack or application is added
            ' to the inventory.
            data("file_share")("last_sync") = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            Return (200, "{""status"":""ok"",""message"":""Import started""}")
        End If
        Return (404, Obj("error", "Not found"))
    End Function

    ' ---- sign-in ----

    Private Function SignIn(ctx As HttpContext, body As String, cookie As String) As (Integer, String)
        Dim b = JsonNode.Parse(body)
        ' A user is found only by matching the username, password and domain listed in data.json,
        ' and only the domain ignores case. No directory is consulted, so any account that is not
        ' in that list fails with 400.
        If Not data("users").AsArray().Any(Function(u) String.Equals(S(u, "domain"), S(b, "domain"), StringComparison.OrdinalIgnoreCase) AndAlso
                                              S(u, "username") = S(b, "username") AndAlso S(u, "password") = S(b, "password")) Then
            Return (400, Obj("error", "Invalid username, password or domain"))
        End If
        Dim id = Guid.NewGuid().ToString("N")
        sessions.Add(id)
        ctx.Response.Cookies.Append(cookie, id, New CookieOptions With {.Path = "/", .HttpOnly = True})
        Return (200, Obj("success", "Ok"))
    End Function

    Private Function CloudLogin(ctx As HttpContext, body As String) As (Integer, String)
        Dim b = JsonNode.Parse(body)
        Dim pw = String.Concat(b("password").AsArray().Select(Function(c) c.ToString()))
        Dim user = data("cloud_users").AsArray().FirstOrDefault(Function(u) S(u, "username") = S(b, "username") AndAlso S(u, "password") = pw)
        If user Is Nothing Then Return (401, Obj("message", "Invalid user name or password"))
        Dim token = Guid.NewGuid().ToString("N")
        redemptions.Add(token)
        ctx.Response.Cookies.Append("hydra_usr_loc", S(user, "location"), New CookieOptions With {.Path = "/"})
        Return (200, Obj("redemptionToken", token))
    End Function

    ' Answers the jwt as plain text; the caller keeps the body as a cookie value.
    Private Function CloudRedeem(body As String) As (Integer, String)
        Dim token = S(JsonNode.Parse(body), "redemptionToken")
        If Not redemptions.Remove(token) Then Return (400, Obj("message", "Invalid redemption token"))
        Dim jwt = Guid.NewGuid().ToString("N")
        jwts.Add(jwt)
        Return (200, jwt)
    End Function

    Private Function CloudSession(ctx As HttpContext, body As String) As (Integer, String)
        If Not jwts.Contains(ctx.Request.Cookies("jwt")) Then Return (401, Obj("message", "Not signed in to the cloud"))
        Dim r = SignIn(ctx, body, "wem_session")
        If r.Item1 <> 200 Then Return (401, Obj("message", "Invalid username, password or domain"))
        Dim auth = Guid.NewGuid().ToString("N")
        authorizations.Add(auth)
        ctx.Response.Headers("Authorization") = auth
        ' x-xmp-csrf stays the last member: the caller cuts it out of the text.
        Return (200, "{""customer_id"":" & Ser(S(data, "customer_id")) & ",""x-xmp-csrf"":" & Ser(Guid.NewGuid().ToString("N")) & "}")
    End Function

    Private Function DtRest(p As String) As (Integer, String)
        Dim t = data("tenant")
        If p = "/dt-rest/v100/infrastructure/manager/tenant/desktopmanagers" Then
            Return (200, Ser({New With {.id = S(t, "id"), .name = S(t, "name")}}))
        End If
        If p = "/dt-rest/v100/infrastructure/TenantDesktopManager/" & S(t, "id") & "/agent/accessible/ips" Then
            Return (200, Ser(New With {.internal = S(t, "internal"), .float = S(t, "float")}))
        End If
        If p = "/dt-rest/v100/pool/manager/pools" Then
            Return (200, Ser(data("pools").AsArray().Select(Function(o) New With {
                .vmRootName = S(o, "vmRootName"), .actualSize = I(o, "actualSize"),
                .dtPoolPolicy = New With {.AssignedGroups = o("assigned_groups").AsArray().Select(Function(g) g.ToString())},
                .dtGoldPattern = New With {.osType = S(o, "osType")}})))
        End If
        Return (404, Obj("error", "Not found"))
    End Function

    ' ---- cv_api ----

    Private Function Link(href As String, text As String) As String
        ' Backslashes in the link text come doubled, as the caller expects.
        Return "<a href=""" & href & """>" & text.Replace("\", "\\") & "</a>"
    End Function

    Private Function Words(minutes As Integer) As String
        If minutes >= 1440 Then Return (minutes \ 1440) & " days " & (minutes Mod 1440) \ 60 & " hours"
        If minutes >= 60 Then Return (minutes \ 60) & " hours " & (minutes Mod 60) & " minutes"
        Return minutes & " minutes"
    End Function

    Private Function Since(minutes As Integer) As String
        Return DateTime.Now.AddMinutes(-minutes).ToString("MMM dd HH:mm")
    End Function

    Private Function Online() As IEnumerable(Of Object)
        Return data("online").AsArray().Select(Function(o) CObj(New With {
            .entity_type = S(o, "entity_type"), .entity_name = Link(S(o, "link"), S(o, "name")), .agent_status = S(o, "agent_status"),
            .connection_time_human = Since(I(o, "minutes_online")), .duration_words = Words(I(o, "minutes_online"))}))
    End Function

    Private Function AttachmentRows() As IEnumerable(Of Object)
        Return data("attachments").AsArray().Select(Function(o) CObj(New With {
            .volume_type = S(o, "volume_type"), .entityt = S(o, "entity_type"), .snapvol = Link(S(o, "volume_link"), S(o, "volume")),
            .computer = Link(S(o, "computer_link"), S(o, "computer")), .event_time_human = Since(I(o, "minutes_attached")),
            .duration = Words(I(o, "minutes_attached"))}))
    End Function

    Private Function Writables() As IEnumerable(Of Object)
        Return data("writables").AsArray().Select(Function(w) CObj(New With {
            .id = S(w, "id"), .name = S(w, "name"), .owner_type = S(w, "owner_type"), .total_mb = I(w, "total_mb"), .free_mb = I(w, "free_mb"),
            .percent_available = If(I(w, "total_mb") = 0, 0, I(w, "free_mb") * 100 \ I(w, "total_mb")), .status = S(w, "status"),
            .attached = S(w, "attached"), .datastore_name = S(w, "datastore_name"), .mounted_at = S(w, "mounted_at")}))
    End Function

    Private Function DeleteVolumes(ids As String()) As (Integer, String)
        Dim done As New List(Of String)
        For Each id In ids
            Dim w = Find("writables", id)
            If w Is Nothing Then Return (404, Obj("error", "Writable volume " & id & " not found"))
            If S(w, "attached") = "Attached" Then Return (400, Obj("error", "Writable volume " & S(w, "name") & " is attached"))
            data("writables").AsArray().Remove(w)
            done.Add("Deleted writable volume " & S(w, "name"))
        Next
        Return (200, Ser(New With {.successes = done}))
    End Function

    Private Function SetStatus(ids As String(), status As String) As (Integer, String)
        For Each id In ids
            Dim w = Find("writables", id)
            If w Is Nothing Then Return (404, Obj("error", "Writable volume " & id & " not found"))
            w("status") = status
        Next
        Return (200, Ser(New With {.successes = {"Writable volume(s) " & status & " " & ids.Length}}))
    End Function

    Private Function Grow(ids As String(), size As Integer) As (Integer, String)
        For Each id In ids
            Dim w = Find("writables", id)
            If w Is Nothing Then Return (404, Obj("error", "Writable volume " & id & " not found"))
            If size <= I(w, "total_mb") Then Return (400, Obj("error", "New size must be larger than " & I(w, "total_mb") & " MB"))
            w("free_mb") = I(w, "free_mb") + size - I(w, "total_mb")
            w("total_mb") = size
        Next
        Return (200, Ser(New With {.successes = {"Writable volume(s) grown to " & size & " MB"}}))
    End Function

    ' ---- xmp ----

    Private Function OsRow(id As Integer) As Object
        Dim o = Find("operating_systems", id.ToString())
        Return New With {.id = id, .name = S(o, "name"), .architectures = o("architectures").AsArray().Select(Function(a) a.ToString())}
    End Function

    Private Function AppsOf(st As JsonNode) As IEnumerable(Of JsonNode)
        Return data("applications").AsArray().Where(Function(a) I(a, "package_id") = I(st, "id")).ToList()
    End Function

    ' The operating system stays the last member of a stack: the caller cuts the list at "}}]".
    Private Function StackRow(st As JsonNode) As Object
        Return New With {.id = I(st, "id"), .name = S(st, "name"), .path = "/" & S(st, "datastore") & "/cloudvolumes/apps/" & S(st, "file"),
            .appstack_modified = S(st, "modified"), .application_count = AppsOf(st).Count(),
            .applications = AppsOf(st).Select(Function(a) New With {.id = I(a, "id"), .name = S(a, "name")}),
            .operating_system = New With {.id = I(st, "operating_system_id"), .name = S(Find("operating_systems", S(st, "operating_system_id")), "name")}}
    End Function

    ' The file share stays the last member: the caller cuts the object at "}},".
    Private Function PackageDetail(st As JsonNode) As Object
        Dim fs = data("file_share")
        Return New With {.id = I(st, "id"), .name = S(st, "name"), .file_share_id = I(fs, "id"), .application_count = AppsOf(st).Count(),
            .applications = AppsOf(st).Select(Function(a) New With {.id = I(a, "id"), .name = S(a, "name"), .publisher = S(a, "publisher"), .version = S(a, "version")}),
            .file_share = New With {.id = I(fs, "id"), .path = S(fs, "path"), .last_sync = S(fs, "last_sync")}}
    End Function

    Private Function ServicesWith(appid As Integer) As IEnumerable(Of JsonNode)
        Return data("services").AsArray().Where(Function(sv) sv("application_ids").AsArray().Any(Function(x) CInt(x.ToString()) = appid)).ToList()
    End Function

    Private Function AppRow(a As JsonNode) As Object
        Return New With {.id = I(a, "id"), .name = S(a, "name"), .version = S(a, "version"), .publisher = S(a, "publisher"),
            .service_count = ServicesWith(I(a, "id")).Count(), .application_package_id = I(a, "package_id"),
            .operating_system_id = I(a, "operating_system_id")}
    End Function

    Private Function Assignments() As IEnumerable(Of Object)
        Dim rows As New List(Of Object)
        For Each sv In data("services").AsArray()
            For Each x In sv("application_ids").AsArray()
                rows.Add(New With {.id = rows.Count + 1, .service_id = I(sv, "id"), .application_id = CInt(x.ToString())})
            Next
        Next
        Return rows
    End Function

    Private Function ServiceRow(sv As JsonNode) As Object
        Dim ids = sv("application_ids").AsArray().Select(Function(x) CInt(x.ToString())).ToList()
        Return New With {.id = I(sv, "id"), .name = S(sv, "name"), .service_type = S(sv, "service_type"), .writable = S(sv, "writable"),
            .application_count = ids.Count, .assigned_users = sv("identities").AsArray().Count, .application_ids = ids,
            .operating_system = New With {.id = I(sv, "operating_system_id"), .name = S(Find("operating_systems", S(sv, "operating_system_id")), "name")}}
    End Function

    ' The operating system, with its list, stays the last member: the caller cuts the object at "]}},".
    Private Function ServiceDetail(sv As JsonNode) As Object
        Dim apps = sv("application_ids").AsArray().Select(Function(x) Find("applications", x.ToString())).Where(Function(a) a IsNot Nothing).ToList()
        Return New With {.id = I(sv, "id"), .name = S(sv, "name"), .service_type = S(sv, "service_type"), .application_count = apps.Count,
            .assigned_users = sv("identities").AsArray().Count,
            .applications = apps.Select(Function(a) New With {.id = I(a, "id"), .name = S(a, "name"), .publisher = S(a, "publisher"), .version = S(a, "version")}),
            .identities = sv("identities").AsArray().Select(Function(x) New With {.account_name = S(x, "account_name"), .entity_type = S(x, "entity_type"), .path = S(x, "path")}),
            .operating_system = OsRow(I(sv, "operating_system_id"))}
    End Function

    ' ---- helpers ----

    Private Function S(n As JsonNode, key As String) As String
        Return If(n?(key)?.ToString(), "")
    End Function

    Private Function I(n As JsonNode, key As String) As Integer
        Return CInt(n(key).ToString())
    End Function

    Private Function Find(list As String, id As String) As JsonNode
        Return data(list).AsArray().FirstOrDefault(Function(o) S(o, "id") = id)
    End Function

    Private Function Ser(o As Object) As String
        Return JsonSerializer.Serialize(o, json)
    End Function

    Private Function Obj(key As String, value As String) As String
        Return "{" & Ser(key) & ":" & Ser(value) & "}"
    End Function

    ' The xmp reply: a list or one object under "data", followed by "took".
    Private Function Listing(content As Object) As String
        Return "{""data"":" & Ser(content) & ",""took"":1}"
    End Function
End Module

' A stand-in for OpenAI's chat completions service, which can't be had here, so the program's AI
' windows (frmAIInsights) can be run and tested against a local server. Start it with
' `mono ChatServer.exe PORT`; it listens on 127.0.0.1:PORT and answers POST /v1/chat/completions
' with a chat.completion worked out from the request's last user message:
' - with response_format json_object: {"alternatives": [...]}, three alternatives built from the
'   "Key: value" equipment figures in the message (the current equipment at half, equal and double
'   capacity, with cost, maintenance, energy and footprint scaled alike);
' - otherwise: a short summary of the comma-separated table in the message (rows, columns and the
'   lowest value of each numeric column).

Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json.Linq

Module ChatServer

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{args(0)}/")
        listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & args(0) & "/v1")
        Dim count As Integer
        Do
            Dim context = listener.GetContext()
            Dim status = 200, reply As String
            Try
                If context.Request.HttpMethod <> "POST" OrElse Not context.Request.Url.AbsolutePath.EndsWith("/v1/chat/completions") Then
                    status = 404
                    reply = ErrorReply("No such endpoint: " & context.Request.HttpMethod & " " & context.Request.Url.AbsolutePath)
                Else
                    Using reader As New StreamReader(context.Request.InputStream)
                        count += 1
                        reply = Completion(JObject.Parse(reader.ReadToEnd()), count)
                    End Using
                End If
            Catch ex As Exception
                status = 400
                reply = ErrorReply(ex.Message)
            End Try
            Dim bytes = Encoding.UTF8.GetBytes(reply)
            context.Response.StatusCode = status
            context.Response.ContentType = "application/json"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function ErrorReply(message As String) As String
        Return New JObject(New JProperty("error", New JObject(New JProperty("message", message)))).ToString()
    End Function

    Private Function Completion(request As JObject, count As Integer) As String
        Dim user = request("messages").Where(Function(m) CStr(m("role")) = "user").Last()("content")
        ' Content is either a string or a list of parts.
        Dim text = If(user.Type = JTokenType.String, CStr(user), String.Join(vbLf, user.Select(Function(p) CStr(p("text")))))
        Dim content = If(CStr(request.SelectToken("response_format.type")) = "json_object", Alternatives(text), Summary(text))
        Return New JObject(
            New JProperty("id", "chatcmpl-standin-" & count),
            New JProperty("object", "chat.completion"),
            New JProperty("created", DateTimeOffset.UtcNow.ToUnixTimeSeconds()),
            New JProperty("model", CStr(request("model"))),
            New JProperty("choices", New JArray(New JObject(
                New JProperty("index", 0),
                New JProperty("message", New JObject(New JProperty("role", "assistant"), New JProperty("content", content))),
                New JProperty("finish_reason", "stop")))),
            New JProperty("usage", New JObject(New JProperty("prompt_tokens", 0), New JProperty("completion_tokens", 0), New JProperty("total_tokens", 0)))).ToString()
    End Function

    ''' <summary>The number in a cell or a figure ("37 500", "6.25 ton", "1500 kWh"), or Nothing.</summary>
    Private Function Number(s As String) As Double?
        Dim m = Regex.Match(s.Replace(" ", "").Replace(",", ""), "-?\d+(\.\d+)?")
        If Not m.Success Then Return Nothing
        Return Double.Parse(m.Value, CultureInfo.InvariantCulture)
    End Function

    Private Function Summary(text As String) As String
        Dim lines = text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains(",")).ToList()
        If lines.Count = 0 Then Return "The message holds no comma-separated table."
        Dim headers = lines(0).Split(","c)
        Dim rows = lines.Skip(1).Select(Function(l) l.Split(","c)).Where(Function(r) r.Length = headers.Length).ToList()
        Dim sb As New StringBuilder($"The table has {rows.Count} rows and {headers.Length} columns.")
        For column = 0 To headers.Length - 1
            Dim c = column
            Dim values = rows.Select(Function(r) Number(r(c))).Where(Function(v) v.HasValue).Select(Function(v) v.Value).ToList()
            If values.Count = 0 Then Continue For
            Dim name = If(headers(c).Trim() = "", $"column {c + 1}", headers(c).Trim())
            sb.Append(vbCrLf & $"Lowest {name}: {values.Min().ToString("#,0.##", CultureInfo.InvariantCulture)}")
        Next
        Return sb.ToString()
    End Function

    Private Function Alternatives(text As String) As String
        ' The first "Key: value" line of each key wins.
        Dim figures As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each m As Match In Regex.Matches(text, "^\s*([A-Za-z ]+):\s*(.*?)\s*$", RegexOptions.Multiline)
            If Not figures.ContainsKey(m.Groups(1).Value) Then figures(m.Groups(1).Value) = m.Groups(2).Value
        Next
        Dim word = Function(key As String) If(figures.ContainsKey(key), figures(key), "")
        Dim figure = Function(keys As String()) keys.Select(Function(k) Number(word(k))).FirstOrDefault(Function(v) v.HasValue).GetValueOrDefault()

        Dim list As New JArray()
        For Each size In {("Compact", 0.5), ("Standard", 1.0), ("Large", 2.0)}
            list.Add(New JObject(
                New JProperty("Make", If(word("Make") = "", "Generic", word("Make"))),
                New JProperty("Model", (word("Model") & " " & size.Item1).Trim()),
                New JProperty("Type", word("Type")),
                New JProperty("Cost", Math.Round(figure({"Investment", "Cost"}) * size.Item2, 2)),
                New JProperty("Maint", Math.Round(figure({"Annual Maintenance", "Maintenance"}) * size.Item2, 2)),
                New JProperty("Labor", figure({"Labor"})),
                New JProperty("Energy", Math.Round(figure({"Energy"}) * size.Item2, 2)),
                New JProperty("Footprint", Math.Round(figure({"Footprint"}) * size.Item2, 2)),
                New JProperty("Capacity", Math.Round(figure({"Capacity"}) * size.Item2, 2))))
        Next
        Return New JObject(New JProperty("alternatives", list)).ToString()
    End Function
End Module

Imports System.ClientModel
Imports Newtonsoft.Json.Linq
Imports OpenAI
Imports OpenAI.Chat

''' <summary>
''' Sends the equipment comparison's data to the chat model and shows its answer. Built with the
''' sensitivity table (AI Analytics) it shows the model's reading of the table; built with the
''' block's data (AI Suggest) it asks for equipment alternatives as JSON, lets the user review
''' them and fills the chosen ones into TargetForm's Alt 2–4.
''' </summary>
Public Class frmAIInsights

    ''' <summary>
    ''' TargetForm is read only in suggest mode. There the Shown handler takes Alt 2–4's current
    ''' make and model from its GroupBox1 and passes the chosen alternatives to its FillAlternative,
    ''' so it must be set before such a form is shown. The analytics path never touches it.
    ''' </summary>
    Public Property TargetForm As frmAnalyzeEquipment

    Private Const ChatModel As String = "gpt-4o-mini"
    ''' <summary>
    ''' instructions becomes the system message and data the single user message of the one request
    ''' AskAsync sends, and each constructor fixes both, so a form instance always asks the same
    ''' question.
    ''' </summary>
    Private ReadOnly instructions As String
    Private ReadOnly data As String
    ' True for AI Suggest, which asks for a JSON object of alternatives.
    Private ReadOnly suggestMode As Boolean

    ''' <summary>
    ''' In the analytics constructor suggestMode keeps its default False, so the request asks for
    ''' free text and the Shown handler puts the answer into txtAnswer as it comes.
    ''' </summary>
    Public Sub New(csvData As String)
        InitializeComponent()
        Text = "AI Analytics"
        instructions = "You are an engineering cost analyst. The user sends an equipment comparison " &
            "table in CSV: units needed, investment, running expenses and fully-loaded cost of up to " &
            "four equipment alternatives at several production volumes. Say in plain text which " &
            "alternative costs least at which volume and where the best choice changes."
        data = csvData
    End Sub

    Public Sub New(blockInfo As String, equipmentSummary As String, inputMaterials As String, outputMaterials As String)
        InitializeComponent()
        Text = "AI Suggestions"
        suggestMode = True
        instructions = "You are an equipment engineer. Suggest three equipment alternatives for the " &
            "process step the user describes. Reply with a JSON object {""alternatives"": [...]} " &
            "whose items have Make, Model, Type, Cost (installed, $), Maint ($/yr), Labor " &
            "(people/shift), Energy (kW), Footprint (m²) and Capacity (ton/hr), the figures as " &
            "plain numbers."
        ' The four parts go out as one user message, one after another, each starting on its own
        ' line.
        data = String.Join(vbCrLf, blockInfo, equipmentSummary, inputMaterials, outputMaterials)
    End Sub

    ''' <summary>
    ''' This runs once the form is on screen, and the Await keeps the UI thread free while the model
    ''' answers. Any failure of the request, including an answer with no content part for
    ''' Content(0), lands in the Catch and ends the handler with the message shown.
    ''' </summary>
    Private Async Sub frmAIInsights_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtAnswer.Text = "Asking the AI model..."
        Dim answer As String
        Try
            answer = (Await AskAsync()).Value.Content(0).Text
        Catch ex As Exception
            txtAnswer.Text = "The AI request failed: " & ex.Message
            Return
        End Try

        If Not suggestMode Then
            txtAnswer.Text = answer
            Return
        End If

        Dim alternatives As New List(Of TEAAlternative)
        ' Any error while reading empties the list, so a half-read answer is never offered; a
        ' reply without an alternatives array is one such error, because For Each over Nothing
        ' throws. AltNum numbers the items 1, 2, 3 in the reply's order. A missing field comes
        ' back as Nothing and a numeric one as its text, so 125000 gives "125000".
        Try
            For Each a In JObject.Parse(answer)("alternatives")
                alternatives.Add(New TEAAlternative With {
                    .AltNum = alternatives.Count + 1,
                    .Make = a.Value(Of String)("Make"), .Model = a.Value(Of String)("Model"),
                    .Type = a.Value(Of String)("Type"), .Cost = a.Value(Of String)("Cost"),
                    .Maint = a.Value(Of String)("Maint"), .Labor = a.Value(Of String)("Labor"),
                    .Energy = a.Value(Of String)("Energy"), .Footprint = a.Value(Of String)("Footprint"),
                    .Capacity = a.Value(Of String)("Capacity")})
            Next
        Catch ex As Exception
            alternatives.Clear()
        End Try
        ' The list is empty here both when reading failed and when the array was empty, and the
        ' raw answer is shown so the user still sees what came back.
        If alternatives.Count = 0 Then
            txtAnswer.Text = "The AI answer holds no equipment alternatives that can be read:" & vbCrLf & answer
            Return
        End If

        txtAnswer.Text = String.Join(vbCrLf, alternatives.Select(
            Function(a) $"Alt {a.AltNum}: {a.Make} {a.Model} ({a.Type}), {a.Capacity} ton/hr, ${a.Cost}"))

        ' The review lists what Alt 2–4 hold now, so the user sees what a choice replaces.
        Dim summary As New Dictionary(Of Integer, String)
        ' Only slots whose make and model together are not blank enter the summary, keyed by slot
        ' number. For example, make "" and model "M2" in slot 3 give summary(3) = "M2", since Trim
        ' drops the joining space.
        For slot = 2 To 4
            Dim current = (TargetForm.GroupBox1.Controls("txtMake" & slot).Text & " " &
                           TargetForm.GroupBox1.Controls("txtModel" & slot).Text).Trim()
            If current <> "" Then summary(slot) = current
        Next
        ' Nothing is filled unless the review closes with OK.
        Using review As New frmAIAlternativesReview With {.Alternatives = alternatives, .CurrentSummary = summary}
            If review.ShowDialog(Me) <> DialogResult.OK Then Return
            ' Each mapping copies one chosen AI alternative into the target slot it names, and a
            ' mapping whose AI alternative is not among SelectedAlts is passed over.
            For Each m In review.SelectedMappings
                If review.SelectedAlts.ContainsKey(m.AIAlt) Then TargetForm.FillAlternative(m.TargetAlt, review.SelectedAlts(m.AIAlt))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A new client is built at every call and OPENAI_BASE_URL is read each time, so a change to it
    ''' takes effect on the next request; an empty value counts as unset.
    ''' </summary>
    Private Function AskAsync() As Task(Of ClientResult(Of ChatCompletion))
        ' OPENAI_BASE_URL, when set, points the client at another server than OpenAI's own.
        Dim options As New OpenAIClientOptions()
        Dim baseUrl = Environment.GetEnvironmentVariable("OPENAI_BASE_URL")
        If Not String.IsNullOrEmpty(baseUrl) Then options.Endpoint = New Uri(baseUrl)
        Dim client As New ChatClient(ChatModel, New ApiKeyCredential(OPENAIAPIKEY), options)

        Dim chatOptions As New ChatCompletionOptions()
        ' The JSON object format is used only in suggest mode. The API accepts that format only
        ' when the messages mention JSON, which the suggest instructions do.
        If suggestMode Then chatOptions.ResponseFormat = ChatResponseFormat.CreateJsonObjectFormat()
        ' The system message comes first so it frames the user's data that follows.
        Return client.CompleteChatAsync(New ChatMessage() {New SystemChatMessage(instructions), New UserChatMessage(data)}, chatOptions)
    End Function
End Class

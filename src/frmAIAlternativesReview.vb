' Shows a modal dialog listing AI-suggested equipment alternatives so the user can pick which to
' keep and map each one to a target slot 2, 3 or 4. The caller must set Alternatives and
' CurrentSummary before the form loads, because Load reads both to fill the grid and the slot
' labels. Load wraps each alternative in a ReviewRow and binds the rows to the grid. Apply first
' checks that no two checked rows share a target, then fills SelectedMappings and SelectedAlts.
' DialogResult tells the caller whether the outputs were filled.
Imports System.ComponentModel

Public Class frmAIAlternativesReview

    ' ======= inputs from caller =======
    Public Property Alternatives As List(Of TEAAlternative)     ' all cloned alts from the API
    ''' <summary>
    ''' Only keys 2, 3 and 4 are read, and each one missing is shown as "(empty)" in the Assign To
    ''' list.
    ''' </summary>
    Public Property CurrentSummary As Dictionary(Of Integer, String) ' friendly labels for the target slots

    ' ======= outputs for caller =======
    Public Property SelectedMappings As New List(Of (AIAlt As Integer, TargetAlt As Integer))
    Public Property SelectedAlts As New Dictionary(Of Integer, TEAAlternative)  ' AIAlt → alt clone

    ' ======= UI =======
    Private WithEvents dgvReview As New DataGridView()
    Private WithEvents btnApply As New Button()
    Private WithEvents btnCancel As New Button()
    Private WithEvents pnlbtn As New Panel()
    Private Sub frmAIAlternativesReview_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Review AI Alternatives"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(900, 420)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        ' ======= Button panel at bottom, instructions bar at top =======
        Dim pnlButtons As New Panel() With {
            .Height = 60,
            .Dock = DockStyle.Bottom
        }

        Dim lblInstruction As New Label() With {
            .AutoSize = False,
            .TextAlign = ContentAlignment.MiddleLeft,
            .Font = New Font("Segoe UI", 10, FontStyle.Regular),
            .ForeColor = Color.DarkSlateGray,
            .BackColor = Color.AliceBlue,
            .Padding = New Padding(10, 8, 10, 8),
            .Dock = DockStyle.Top,
            .Height = 60,
            .Text = "Review the equipment alternatives suggested by the AI." & vbCrLf &
                "Select which options you want to use and assign each one to a target slot (Alt 2–4) in the Equipment Comparison form."
        }

        ' ======= DataGridView Configuration =======
        dgvReview.Dock = DockStyle.Fill
        dgvReview.Height = 320
        dgvReview.AllowUserToAddRows = False
        ' Only the declared columns appear, so Maint, Labor, Energy, Footprint and Capacity travel
        ' with each row but are never shown.
        dgvReview.AutoGenerateColumns = False
        dgvReview.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgvReview.Columns.Clear()
        ' The combo binds by Key, so the cell value is the integer 2, 3 or 4 stored in AssignTo.
        ' For example, if CurrentSummary holds only key 3 with label L, the choices read "Alt 2 –
        ' (empty)", "Alt 3 – L" and "Alt 4 – (empty)".
        dgvReview.Columns.AddRange({
            New DataGridViewCheckBoxColumn() With {.HeaderText = "Use", .DataPropertyName = "UseIt", .Width = 50},
            New DataGridViewTextBoxColumn() With {.HeaderText = "AI Alt", .DataPropertyName = "AIAlt", .Width = 60, .ReadOnly = True},
            New DataGridViewTextBoxColumn() With {.HeaderText = "Make", .DataPropertyName = "Make", .Width = 140, .ReadOnly = True},
            New DataGridViewTextBoxColumn() With {.HeaderText = "Model", .DataPropertyName = "Model", .Width = 140, .ReadOnly = True},
            New DataGridViewTextBoxColumn() With {.HeaderText = "Type", .DataPropertyName = "Type", .Width = 160, .ReadOnly = True},
            New DataGridViewTextBoxColumn() With {.HeaderText = "Cost", .DataPropertyName = "Cost", .Width = 90, .ReadOnly = True},
            New DataGridViewComboBoxColumn() With {
                .HeaderText = "Assign To",
                .DataPropertyName = "AssignTo",
                .Width = 180,
                .DisplayMember = "Value",
                .ValueMember = "Key",
                .DataSource = New List(Of KeyValuePair(Of Integer, String))({
                    New KeyValuePair(Of Integer, String)(2, $"Alt 2 – {If(CurrentSummary.ContainsKey(2), CurrentSummary(2), "(empty)")}"),
                    New KeyValuePair(Of Integer, String)(3, $"Alt 3 – {If(CurrentSummary.ContainsKey(3), CurrentSummary(3), "(empty)")}"),
                    New KeyValuePair(Of Integer, String)(4, $"Alt 4 – {If(CurrentSummary.ContainsKey(4), CurrentSummary(4), "(empty)")}")
                })
            }
        })

        ' Rows are sorted by AltNum, all checked and all aimed at slot 2. So with two or more
        ' alternatives, the user must change targets or uncheck rows before Apply succeeds.
        dgvReview.DataSource = New BindingList(Of ReviewRow)(
            (From a In Alternatives
             Order By a.AltNum
             Select New ReviewRow() With {
                 .UseIt = True,
                 .AIAlt = a.AltNum,
                 .Make = a.Make,
                 .Model = a.Model,
                 .Type = a.Type,
                 .Cost = a.Cost,
                 .Maint = a.Maint,
                 .Labor = a.Labor,
                 .Energy = a.Energy,
                 .Footprint = a.Footprint,
                 .Capacity = a.Capacity,
                 .AssignTo = 2
             }).ToList()
        )

        ' ======= Add Buttons to Panel =======

        btnApply.Text = "Apply"
        btnApply.Width = 100
        ' Positions come from the client width at load time, with Cancel placed to the right of
        ' Apply.
        btnApply.Location = New Point(Me.ClientSize.Width - 220, 20)

        btnCancel.Text = "Cancel"
        btnCancel.Width = 100
        btnCancel.Location = New Point(Me.ClientSize.Width - 110, 20)

        ' ======= Add Controls to Form (Bottom-up for layout order) =======
        Me.Controls.Add(dgvReview)
        ' Dock layout runs from the last-added control back to the first. The Fill grid, added
        ' before this label and the bottom panel, therefore takes only the space they leave.
        Me.Controls.Add(lblInstruction)

        pnlButtons.Controls.Add(btnApply)
        pnlButtons.Controls.Add(btnCancel)
        Me.Controls.Add(pnlButtons)

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' Commits a pending checkbox or combo edit into the bound ReviewRow, so the loops below
        ' read the user's latest choice.
        dgvReview.EndEdit()
        ' Outputs are cleared first, so after a conflict they stay empty while the dialog remains
        ' open.
        SelectedMappings.Clear()
        SelectedAlts.Clear()
        ' --- 1) Validate: any two AIAlt rows targeting the same AssignTo? ---
        Dim targetSeen As New Dictionary(Of Integer, Integer)()  ' key: AssignTo, value: AIAlt
        For Each row As DataGridViewRow In dgvReview.Rows
            Dim vm = TryCast(row.DataBoundItem, ReviewRow)
            ' Unchecked rows are ignored, so they may share a target with a checked row without a
            ' conflict.
            If vm Is Nothing OrElse Not vm.UseIt Then Continue For

            Dim assignToTarget As Integer = vm.AssignTo
            Dim sourceAlt As Integer = vm.AIAlt

            ' check for conflicts
            If targetSeen.ContainsKey(assignToTarget) Then
                ' Example: if AI Alt 1 and AI Alt 3 are both checked and both set to 2, the
                ' dictionary already holds 2→1 when row 3 is reached, and the message names both
                ' rows.
                MessageBox.Show(
                $"Two items are assigned to the same target Alt {assignToTarget}.{Environment.NewLine}" &
                $"• AI Alt {targetSeen(assignToTarget)}{Environment.NewLine}" &
                $"• AI Alt {sourceAlt}{Environment.NewLine}{Environment.NewLine}" &
                "Please assign unique targets (Alt 2/3/4).",
                "Assignment Conflict",
                MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ' Stops before any output is built, leaving the user to fix the assignments.
                Exit Sub
            End If
            targetSeen(assignToTarget) = sourceAlt

        Next
        ' --- 2) Build results ---
        For Each row As DataGridViewRow In dgvReview.Rows
            Dim vm = TryCast(row.DataBoundItem, ReviewRow)
            If vm Is Nothing OrElse Not vm.UseIt Then Continue For

            SelectedMappings.Add((vm.AIAlt, vm.AssignTo))

            ' locate original clone
            Dim orig = Alternatives.FirstOrDefault(Function(a) a.AltNum = vm.AIAlt)
            ' A row whose AltNum has no match gets a mapping but no SelectedAlts entry. When
            ' several alternatives share an AltNum, the first one in the list is used.
            If orig IsNot Nothing Then
                SelectedAlts(vm.AIAlt) = orig
            End If
        Next
        ' OK is set only after both passes finish, so the caller can rely on the outputs whenever
        ' the dialog returns OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Returns Cancel without touching the outputs.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class

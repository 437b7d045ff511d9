Option Strict On
Option Explicit On
Imports ClosedXML.Excel
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmIngredients
  ''' <summary>
  ''' The list the grid edits. It may be assigned before the form loads, otherwise Load creates an
  ''' empty one; the import and OK handlers change it in place.
  ''' </summary>
  Public Property IngredientLines As BindingList(Of IngredientLine)
  ''' <summary>
  ''' Created in Load; btnOK_Click checks it for Nothing before use.
  ''' </summary>
  Private bs As BindingSource
  ''' <summary>
  ''' Appended to every mapping combo to mean "not mapped"; GetColIndex turns it into -1.
  ''' ExcelImportDialog has its own constant, and the two texts must match.
  ''' </summary>
  Private Const MAP_NONE As String = "<None>"

  Private Sub frmIngredients_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    If IngredientLines Is Nothing Then
      IngredientLines = New BindingList(Of IngredientLine)
    End If
    bs = New BindingSource With {
      .DataSource = IngredientLines
    }

    ' Columns are bound by property name, so generation stays off or the grid would add its own
    ' column per property.
    IngredientsGrid.AutoGenerateColumns = False
    clmIngredientName.DataPropertyName = NameOf(IngredientLine.IngredientName)
    clmIngredientNumber.DataPropertyName = NameOf(IngredientLine.IngredientNumber)
    clmIngredientPercent.DataPropertyName = NameOf(IngredientLine.IngredientPercent)
    clmCost.DataPropertyName = NameOf(IngredientLine.IngredientCost)
    clmIngredientComment.DataPropertyName = NameOf(IngredientLine.IngredientComment)
    IngredientsGrid.DataSource = bs

    IngredientsGrid.AllowUserToAddRows = True
    IngredientsGrid.AllowUserToDeleteRows = True
    ' Mono's new-row line loses what is typed (see AddLineOnNewRowEntry).
    ' Mono parses "$4,000.00" back when a cell is left untouched (see EditStoredValue).
    If Type.GetType("Mono.Runtime") IsNot Nothing Then AddLineOnNewRowEntry(IngredientsGrid, bs) : EditStoredValue(IngredientsGrid)

    ' Editing starts on a keystroke or F2, not on a plain click.
    IngredientsGrid.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

    clmIngredientPercent.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    clmIngredientPercent.DefaultCellStyle.Format = "0.0"
    clmCost.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    ' This display text is what Mono cannot parse back, which is why EditStoredValue exists.
    clmCost.DefaultCellStyle.Format = "$#,##0.00"

    IngredientsGrid.ContextMenuStrip = cmsGrid

  End Sub

  ''' <summary>
  ''' Mono only. There, entering the new-row line of a bound grid adds two blank lines and loses what
  ''' is typed. So the line is added to the list as soon as it is entered, and is edited like any other.
  ''' </summary>
  Friend Shared Sub AddLineOnNewRowEntry(grid As DataGridView, bs As BindingSource)
    ' The handler stays for the grid's lifetime. The new-row line always sits at index bs.Count,
    ' after every bound line: with 3 lines, entering row 3 adds a fourth list item.
    AddHandler grid.CurrentCellChanged,
      Sub()
        Dim cell = grid.CurrentCellAddress
        If grid.AllowUserToAddRows AndAlso cell.Y = bs.Count Then
          ' The cell is cleared and the new-row line switched off while AddNew runs, then both are
          ' restored; the cell put back at (X, Y) is now the freshly added line, since it took
          ' index Y.
          grid.CurrentCell = Nothing
          grid.AllowUserToAddRows = False : CType(bs.List, IBindingList).AddNew() : grid.AllowUserToAddRows = True
          grid.CurrentCell = grid(cell.X, cell.Y)
        End If
      End Sub
  End Sub

  ''' <summary>
  ''' Mono only. Removes lines from the list a grid is bound to, as Mono's Rows.Remove leaves them
  ''' there. The grid is refreshed once all are gone: while each goes, Mono moves its current cell
  ''' through the other lines, and an edit begun there is written to the wrong line. An edit still
  ''' pending (a value the grid refused) is cancelled first, or moving the current cell throws.
  ''' </summary>
  Friend Shared Sub RemoveLines(grid As DataGridView, lines As IEnumerable(Of Object))
    ' DirectCast throws if the grid is bound to anything but a BindingSource.
    Dim bs = DirectCast(grid.DataSource, BindingSource)
    ' Callers pass lazy queries over IngredientLines or SelectedRows; they are materialised first
    ' so removing items does not change the sequence being enumerated.
    Dim items = lines.ToList()
    grid.CancelEdit()
    grid.CurrentCell = Nothing
    ' List-changed events are off during removal so the grid is not updated per item;
    ' ResetBindings(False) then refreshes once, with False meaning the list's schema is unchanged.
    bs.RaiseListChangedEvents = False
    For Each item In items
      bs.Remove(item)
    Next
    bs.RaiseListChangedEvents = True
    bs.ResetBindings(False)
  End Sub

  ''' <summary>
  ''' Mono only. There, ending an edit parses the edit box's text even when nothing was typed, and
  ''' shown text such as "$4,000.00" or "2,300,000" does not parse back, so the cell cannot be left.
  ''' The edit box starts with the stored value instead ("4000"), which a cell left unchanged keeps.
  ''' </summary>
  Friend Shared Sub EditStoredValue(grid As DataGridView)
    ' Runs each time an edit box appears; a stored 4000 shows as "4000", which parses back on any
    ' culture that uses no separator for it.
    AddHandler grid.EditingControlShowing, Sub(s, e) e.Control.Text = Convert.ToString(grid.CurrentCell.Value)
  End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Validate, then the grid's EndEdit, then the source's EndEdit push a pending cell value
        ' into its line and commit a pending AddNew, so the sum below sees every typed value.
        Me.Validate()
        IngredientsGrid.EndEdit()
        If bs IsNot Nothing Then
            bs.EndEdit()
        End If
        ' Under Mono a line is added as soon as the new-row line is entered (see Load); lines left blank go.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' A line counts as blank only when all five fields are empty or zero; these are lines
            ' AddLineOnNewRowEntry created and the user never filled. VB's = treats a Nothing
            ' string as equal to "".
            RemoveLines(IngredientsGrid, IngredientLines.Where(Function(l) l.IngredientName = "" AndAlso l.IngredientNumber = "" AndAlso
                            l.IngredientPercent = 0 AndAlso l.IngredientCost = 0 AndAlso l.IngredientComment = ""))
        End If

        ' Total ingredient percent check (total should be 100%)
        Dim total As Double = 0
        If Me.IngredientsGrid.RowCount > 0 Then
            ' Stops at RowCount - 2, taking the grid's last row as the new-row placeholder, and
            ' reads line i for grid row i.
            For i As Integer = 0 To Me.IngredientsGrid.RowCount - 2
                total += Me.IngredientLines(i).IngredientPercent
            Next
            ' Rounded to the one decimal shown, so 33.3 + 33.3 + 33.4, which floating-point
            ' addition need not make exactly 100, compares as 100 and gives no warning.
            total = Math.Round(total, 1)
            If total <> 100 Then
                ' Only a warning: the form still closes with OK.
                MessageBox.Show("Total Ingredients Percentages is " & total, "Material Balance Warning", MessageBoxButtons.OK)
            End If
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

  Private Sub mnuDeleteRows_Click(sender As Object, e As EventArgs) Handles mnuDeleteRows.Click
    If IngredientsGrid.SelectedRows.Count = 0 Then Exit Sub
    If MessageBox.Show($"Delete {IngredientsGrid.SelectedRows.Count} row(s)?",
                       "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
      ' Mono's Rows.Remove leaves the line in the list (see RemoveLines).
      If Type.GetType("Mono.Runtime") IsNot Nothing Then
        ' The placeholder row has no line behind it; DataBoundItem is the IngredientLine shown.
        ' Exit Sub keeps the non-Mono removal below from also running.
        RemoveLines(IngredientsGrid, IngredientsGrid.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.DataBoundItem))
        Exit Sub
      End If
      For Each row As DataGridViewRow In IngredientsGrid.SelectedRows
        If Not row.IsNewRow Then
          ' Outside Mono, removing a bound row also removes its line from the list.
          IngredientsGrid.Rows.Remove(row)
        End If
      Next
    End If
  End Sub

  Private Sub AnyGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles IngredientsGrid.DataError
    MessageBox.Show("Please enter a valid numeric value.", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    ' Suppresses the exception the grid would otherwise raise for text it cannot convert to the
    ' column's type.
    e.ThrowException = False
  End Sub

  ''' <summary>
  ''' Headers come from the first used row, not necessarily row 1, read from column 1 to the last
  ''' used cell. Empty leading cells give "" entries, so list index c - 1 stays column c: headers in
  ''' B2:D2 give ["", "Name", "Pct", "Cost"].
  ''' </summary>
  Private Function GetHeaders(ws As IXLWorksheet) As List(Of String)
    Dim headers As New List(Of String)
    Dim firstRow = ws.FirstRowUsed()
    If firstRow Is Nothing Then Return headers

    Dim r As IXLRow = ws.Row(firstRow.RowNumber())
    Dim lastCell = r.LastCellUsed()
    If lastCell Is Nothing Then Return headers

    For c As Integer = 1 To lastCell.Address.ColumnNumber
      headers.Add(r.Cell(c).GetString().Trim())
    Next
    Return headers
  End Function


  ''' <summary>
  ''' Tries the current culture, then the invariant culture, then strips every character but digits,
  ''' dot, comma and minus and tries both again. "$1,200" fails the first two (no currency style),
  ''' becomes "1,200" and parses to 1200. Text with no number, such as "n/a", strips to "" and ends
  ''' at 0, with no error reported.
  ''' </summary>
  Private Function ParseDoubleOrZero(s As String) As Double
    s = If(s, "").Trim()
    If s = "" Then Return 0.0

    Dim result As Double

    ' 1) culture-sensitive parse (handles 3,44792783)
    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, result) Then
      Return result
    End If

    ' 2) invariant (dot decimal)
    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, result) Then
      Return result
    End If

    ' 3) strip junk then retry
    s = Regex.Replace(s, "[^\d\.,\-]", "")
    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, result) Then
      Return result
    End If
    If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, result) Then
      Return result
    End If

    Return 0.0
  End Function


    ''' <summary>
    ''' Looks up a header's 1-based column, giving -1 for blank or unknown names; unlike GetColIndex
    ''' it does not treat "&lt;None&gt;" specially.
    ''' </summary>
    Private Function GetColIndexOld(selectedHeader As String, map As Dictionary(Of String, Integer)) As Integer
    If String.IsNullOrWhiteSpace(selectedHeader) Then Return -1
    Dim idx As Integer
    If map.TryGetValue(selectedHeader, idx) Then Return idx
    Return -1
  End Function

  ''' <summary>
  ''' Returns the 1-based column for the chosen header, or -1 when the field is not to be imported.
  ''' </summary>
  Private Function GetColIndex(selectedHeader As String, map As Dictionary(Of String, Integer)) As Integer
    If String.IsNullOrWhiteSpace(selectedHeader) Then Return -1
    ' Treat <None> or empty mapping as not selected
    If String.Equals(selectedHeader, MAP_NONE, StringComparison.OrdinalIgnoreCase) Then Return -1

    Dim idx As Integer
    If map.TryGetValue(selectedHeader, idx) Then Return idx
    Return -1
  End Function

  Private Sub btnImportExcel_Click(sender As Object, e As EventArgs) Handles btnImportExcel.Click
    Using dlg As New OpenFileDialog() With {.Filter = "Excel Workbook (*.xlsx)|*.xlsx", .Title = "Select Excel File"}
      If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

      Try
        Using wb As New XLWorkbook(dlg.FileName)
          ' Worksheet selector
          Dim sheetNames = wb.Worksheets.Select(Function(ws) ws.Name).ToList()
          If sheetNames.Count = 0 Then
            MessageBox.Show("No worksheets found.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
          End If

          Using dlg2 As New ExcelImportDialog(sheetNames)
            ' The dialog's constructor selects the first sheet, so its headers are loaded here to
            ' match.
            dlg2.LoadHeaders(GetHeaders(wb.Worksheet(sheetNames(0))), True)

            ' Reloads and re-auto-maps the header combos whenever the sheet changes, discarding
            ' the user's mapping. The lambda uses wb, which is open only while this Using block
            ' runs, and the dialog is shown inside it.
            AddHandler dlg2.CmbSheet.SelectedIndexChanged, Sub()
                                                             Dim sheetName As String = TryCast(dlg2.CmbSheet.SelectedItem, String)
                                                             If String.IsNullOrWhiteSpace(sheetName) Then
                                                               dlg2.LoadHeaders(New List(Of String)(), True)
                                                               Return
                                                             End If
                                                             Dim ws2 = wb.Worksheet(sheetName)
                                                             dlg2.LoadHeaders(GetHeaders(ws2), True)
                                                           End Sub

            ' On cancel the Using blocks dispose the dialog and workbook; the list is untouched.
            If dlg2.ShowDialog(Me) <> DialogResult.OK Then Return
            Dim chosenSheet As String = TryCast(dlg2.CmbSheet.SelectedItem, String)
            If String.IsNullOrWhiteSpace(chosenSheet) Then
              MessageBox.Show("Please select a worksheet.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
              Return
            End If


            Dim ws = wb.Worksheet(chosenSheet)

            Dim hdrs = GetHeaders(ws)
            If hdrs.Count = 0 Then
              MessageBox.Show("No headers found in row 1.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
              Return
            End If

            ' Build header name → 1-based column index
            Dim map As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For c As Integer = 1 To hdrs.Count
              Dim h = hdrs(c - 1)
              If h <> "" AndAlso Not map.ContainsKey(h) Then map(h) = c
            Next

            ' Column indices chosen by the user
            Dim colName = GetColIndex(dlg2.CmbName.Text, map)
            Dim colNum = GetColIndex(dlg2.CmbNumber.Text, map)
            Dim colPct = GetColIndex(dlg2.CmbPercent.Text, map)
            Dim colCost = GetColIndex(dlg2.CmbCost.Text, map)
            Dim colComment = GetColIndex(dlg2.CmbComment.Text, map)

            ' The name column is required because rows are kept or skipped by their name.
            If colName < 1 Then
              MessageBox.Show("Please map a valid column for Ingredient Name.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
              Return
            End If

            ' Determine data rows
            Dim firstRowUsed = ws.FirstRowUsed()
            ' Data starts one row under the header row GetHeaders used. lastRow falls back to the
            ' header row, so a sheet with only headers gives no data rows.
            Dim headerRow As Integer = If(firstRowUsed IsNot Nothing, firstRowUsed.RowNumber, 1)
            Dim firstDataRow As Integer = headerRow + 1

            Dim lastRowUsed = ws.LastRowUsed()
            Dim lastRow As Integer = If(lastRowUsed IsNot Nothing, lastRowUsed.RowNumber, headerRow)
            If lastRow < firstDataRow Then
              MessageBox.Show("No data rows found.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
              Return
            End If

            ' Replace vs Append
            If dlg2.ChkReplace.Checked Then
              Me.Validate()
              IngredientsGrid.EndEdit()
              If bs IsNot Nothing Then
                bs.EndEdit()
              End If
              Me.IngredientLines.Clear()
            End If

            ' Under Mono, a first line added beneath the new-row placeholder also adds a blank line.
            Dim added As Integer = 0 : IngredientsGrid.AllowUserToAddRows = False
            For r As Integer = firstDataRow To lastRow
              Dim name = ws.Cell(r, colName).GetString().Trim()
              ' A row with a blank name is skipped whole, even if other mapped cells hold values.
              If name = "" Then Continue For

              Dim line As New IngredientLine With {.IngredientName = name}

              If colNum >= 1 Then line.IngredientNumber = ws.Cell(r, colNum).GetString().Trim()

              If colPct >= 1 Then
                Dim cPct = ws.Cell(r, colPct)
                ' Numeric cells are read directly; text goes through ParseDoubleOrZero, so
                ' unreadable text gives 0.
                Dim pv = If(cPct.DataType = XLDataType.Number,
                            cPct.GetDouble(),
                            ParseDoubleOrZero(cPct.GetString()))
                ' A fraction is scaled, so 0.25 becomes 25. Values above 1 and text with a percent
                ' sign, such as 25 or "25%", are already whole percents.
                If pv <= 1 AndAlso (cPct.DataType = XLDataType.Number OrElse Not cPct.GetString().Contains("%")) Then pv = pv * 100
                line.IngredientPercent = pv
              End If

              If colCost >= 1 Then
                Dim cCost = ws.Cell(r, colCost)
                If cCost.DataType = XLDataType.Number Then
                  line.IngredientCost = cCost.GetDouble()
                Else
                  ' Text such as "$4,000.00" reaches the stripping step and becomes 4000.
                  line.IngredientCost = ParseDoubleOrZero(cCost.GetString())
                End If
              End If

              If colComment >= 1 Then line.IngredientComment = ws.Cell(r, colComment).GetString().Trim()

              Me.IngredientLines.Add(line)
              added += 1
            Next

            ' Restores the placeholder and refreshes the grid once for all added lines.
            IngredientsGrid.AllowUserToAddRows = True : bs.ResetBindings(False)
            Me.IngredientsGrid.Refresh()

            MessageBox.Show($"Imported {added} ingredient line(s) from '{chosenSheet}'.",
                            "Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
          End Using
        End Using
      Catch ex As Exception
        ' Any failure opening or reading the workbook is only reported; lines already added stay
        ' in the list.
        MessageBox.Show("Excel import failed: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
    End Using
  End Sub

    Private Sub IngredientsGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles IngredientsGrid.CellContentClick

    End Sub

#Region "Import Dialog"
  ''' <summary>
  ''' Built in code rather than the designer. Its combos and checkbox are public so the import
  ''' handler can read the user's choices after ShowDialog returns.
  ''' </summary>
  Private Class ExcelImportDialog
    Inherits Form
    Public ReadOnly CmbSheet As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly CmbName As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly CmbNumber As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly CmbPercent As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly CmbCost As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly CmbComment As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Public ReadOnly ChkReplace As New CheckBox() With {.Text = "Replace existing rows (instead of append)", .AutoSize = True}
    ''' <summary>
    ''' A button's DialogResult closes the dialog with that result, so neither button needs a click
    ''' handler.
    ''' </summary>
    Private ReadOnly btnOK As New Button() With {.Text = "Import", .DialogResult = DialogResult.OK}
    Private ReadOnly btnCancel As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    ''' <summary>
    ''' Must equal the outer form's MAP_NONE, since GetColIndex compares against that one.
    ''' </summary>
    Private Const MAP_NONE As String = "<None>"

    Public Sub New(sheetNames As IEnumerable(Of String))
    Me.Text = "Import Ingredients from Excel"
    Me.FormBorderStyle = FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.StartPosition = FormStartPosition.CenterParent
    Me.ClientSize = New Size(480, 300)

    ' y runs down the form; each label sits 4 pixels lower so its text lines up with its combo.
    Dim y As Integer = 15
    Me.Controls.Add(New Label() With {.Text = "Sheet:", .Left = 12, .Top = y + 4, .AutoSize = True})
    CmbSheet.SetBounds(140, y, 320, 24) : Me.Controls.Add(CmbSheet)
    y += 40
    Me.Controls.Add(New Label() With {.Text = "Ingredient Name:", .Left = 12, .Top = y + 4, .AutoSize = True})
    CmbName.SetBounds(140, y, 320, 24) : Me.Controls.Add(CmbName)
    y += 30
    Me.Controls.Add(New Label() With {.Text = "Ingredient Number:", .Left = 12, .Top = y + 4, .AutoSize = True})
    CmbNumber.SetBounds(140, y, 320, 24) : Me.Controls.Add(CmbNumber)
    y += 30
    Me.Controls.Add(New Label() With {.Text = "Ingredient Percent:", .Left = 12, .Top = y + 4, .AutoSize = True})
    CmbPercent.SetBounds(140, y, 320, 24) : Me.Controls.Add(CmbPercent)
    y += 30
    Me.Controls.Add(New Label() With {.Text = "Cost ($/ton):", .Left = 12, .Top = y + 4, .AutoSize = True})
    CmbCost.SetBounds(140, y, 320, 24) : Me.Controls.Add(CmbCost)
    y += 30
    Me.Controls.Add(New Label() With {.Text = "Comment:", .Left = 12, .Top = y + 4, .AutoSize = True})
    CmbComment.SetBounds(140, y, 320, 24) : Me.Controls.Add(CmbComment)
    y += 35
    ChkReplace.Left = 140 : ChkReplace.Top = y : Me.Controls.Add(ChkReplace)
    y += 40
    btnOK.SetBounds(280, y, 80, 30) : btnCancel.SetBounds(380, y, 80, 30)
    Me.Controls.AddRange({btnOK, btnCancel})
    Me.AcceptButton = btnOK
    Me.CancelButton = btnCancel

    ' Populate sheets list
    CmbSheet.Items.AddRange(sheetNames.Cast(Of Object)().ToArray())
    ' Selected before the import handler attaches, so this triggers no header reload; the import
    ' loads the first sheet's headers itself.
    If CmbSheet.Items.Count > 0 Then CmbSheet.SelectedIndex = 0

  End Sub

    ''' <summary>
    ''' Fills each field combo with the headers alone, every field starting on the first header.
    ''' </summary>
    Public Sub LoadHeadersOld(headers As IEnumerable(Of String), Optional autoMap As Boolean = True)
    For Each cb In {CmbName, CmbNumber, CmbPercent, CmbCost, CmbComment}
      cb.Items.Clear()
      cb.Items.AddRange(headers.Cast(Of Object)().ToArray())
      If cb.Items.Count > 0 Then cb.SelectedIndex = 0
    Next
    If autoMap Then AutoMapHeaders(headers)
  End Sub


    Public Sub LoadHeaders(headers As IEnumerable(Of String), Optional autoMap As Boolean = True)
        For Each cb In {CmbName, CmbNumber, CmbPercent, CmbCost, CmbComment}
            cb.Items.Clear()
            cb.Items.AddRange(headers.Cast(Of Object)().ToArray())
            ' "<None>" is added after the headers, so combo index i is still header i. SetIfFound
            ' relies on this. Without auto-mapping, the name starts on the first header and every
            ' other field on "<None>".
            cb.Items.Add(MAP_NONE)
            ' The condition always holds once "<None>" is added.
            If cb.Items.Count > 0 Then cb.SelectedIndex = If(cb Is CmbName, 0, cb.Items.Count - 1)
        Next
        ' Auto-mapping runs last, so its matches override these defaults; fields with no match
        ' keep them.
        If autoMap Then AutoMapHeaders(headers)
    End Sub


    ''' <summary>
    ''' Each field is matched against its own candidate list, independently, so several fields may
    ''' land on the same header.
    ''' </summary>
    Private Sub AutoMapHeaders(headers As IEnumerable(Of String))
    Dim hdrs = headers.ToList()
    SetIfFound(CmbName, hdrs, {"ingredient name", "name", "material", "item"})
    SetIfFound(CmbNumber, hdrs, {"ingredient number", "number", "code", "sku", "id"})
    SetIfFound(CmbPercent, hdrs, {"percent", "%", "fraction", "ratio", "wt%", "weight percent"})
    SetIfFound(CmbCost, hdrs, {"cost", "price", "unit cost", "$/kg", "cost/kg"})
    SetIfFound(CmbComment, hdrs, {"comment", "note", "remarks", "description"})
  End Sub

  ''' <summary>
  ''' For each candidate in order, an exact case-insensitive match is tried first, then a substring
  ''' match; the first candidate with any hit wins. Headers ["Item", "Material Name"] give the name
  ''' field "Material Name" via "name", ahead of the later "item". The header index is a valid combo
  ''' index because "&lt;None&gt;" comes last. No hit leaves the selection as it was.
  ''' </summary>
  Private Sub SetIfFound(cb As ComboBox, hdrs As List(Of String), candidates As IEnumerable(Of String))
    For Each c In candidates
      Dim idx = hdrs.FindIndex(Function(h) String.Equals(h, c, StringComparison.OrdinalIgnoreCase))
      If idx >= 0 Then cb.SelectedIndex = idx : Return
      idx = hdrs.FindIndex(Function(h) h.IndexOf(c, StringComparison.OrdinalIgnoreCase) >= 0)
      If idx >= 0 Then cb.SelectedIndex = idx : Return
    Next
  End Sub
End Class
#End Region
End Class

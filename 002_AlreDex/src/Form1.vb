''' <summary>
''' Windows Forms editor for a project held in TcEngine: a tree of watersheds, each with sub-areas,
''' each with flow paths, plus engineer, consultant, project and date fields and two grids showing
''' the selected sub-area and flow path. Selecting a tree node sets the ws, sa and fp indexes, which
''' UpdateSubAreaGrid and UpdateFlowPathGrid use to read engine records into three-column
''' Attribute/Value/Units tables. Clicking a Value cell places a combo box or text box over it, and
''' their change handlers write back through SetVariable, keyed by the attribute label in column 0.
''' Right-clicks set a second set of indexes that drive a context menu for adding and deleting tree
''' items, and node Index is used directly as an engine index, so tree and engine must stay in the
''' same order. File menu and toolbar handle new, open, save, compute and report, with FileIsOpen
''' and SaveChanges deciding whether to offer a save first.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Column styles of each grid's table style; UpdateSubAreaGrid and UpdateFlowPathGrid toggle
    ''' ReadOnly on columns 0 and 2 through these.
    ''' </summary>
    Private colStyleSA As GridColumnStylesCollection
    Private colStyleFP As GridColumnStylesCollection

    ''' <summary>
    ''' True only after TcEngine.ReadFile reports success; New sets it back to False, which turns
    ''' off the save prompt.
    ''' </summary>
    Private FileIsOpen As Boolean
    ''' <summary>
    ''' Set by any grid click or tree addition, not only by an actual edit; cleared by New and Open
    ''' after their save prompt.
    ''' </summary>
    Private SaveChanges As Boolean

    ''' <summary>
    ''' The four cell editors are built once here and reused for every click; Dock Fill makes each
    ''' cover the Value column's editing TextBox it is later added to.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        comboControlSA = New ComboBox
        comboControlSA.Cursor = Cursors.Arrow
        ' DropDown is only the starting style; each grid MouseDown switches the combo to
        ' DropDownList, so users pick from the list and cannot type free text.
        comboControlSA.DropDownStyle = ComboBoxStyle.DropDown
        comboControlSA.Dock = DockStyle.Fill

        textControlSA = New TextBox
        textControlSA.Cursor = Cursors.Arrow
        textControlSA.Dock = DockStyle.Fill

        comboControlFP = New ComboBox
        comboControlFP.Cursor = Cursors.Arrow
        comboControlFP.DropDownStyle = ComboBoxStyle.DropDown
        comboControlFP.Dock = DockStyle.Fill

        textControlFP = New TextBox
        textControlFP.Cursor = Cursors.Arrow
        textControlFP.Dock = DockStyle.Fill
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Publishes this instance through myFormLibrary.Form1.
        myFormLibrary.Form1 = Me

        ' The engine gets the application's base directory and the picker's starting date before
        ' any file is loaded.
        TcEngine.TheAppDirectory = System.AppDomain.CurrentDomain.BaseDirectory
        TcEngine.UpdateDate(dtpDate.Value)
        ' Both grids start as empty three-column tables so the column styles exist before any
        ' selection fills them.
        CreateSubAreaGrid()
        CreateFlowPathGrid()

        SaveChanges = False

        ' Baseline size for Form1_Resize, which works from the change since the last stored size.
        FormWidthSave = Me.Width
        FormHeightSave = Me.Height

        ' Set last, so Resize events raised before Load completes are ignored.
        FormWidthHeightInitialized = True
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' Indexes and names of the node last right-clicked, kept apart from the selection fields so
    ''' context-menu actions target the clicked node; -1 means that level was not hit.
    ''' </summary>
    Public wsRight As Integer
    Public sbRight As Integer
    Public fpRight As Integer
    Public wsRightName As String
    Public sbRightName As String
    Public fpRightName As String
    Public NewFlowPathType As String
    Public NewSubAreaType As String

    ''' <summary>
    ''' Indexes and names of the selected watershed, sub-area and flow path; -1 at a level means
    ''' nothing is selected there, and the grid update methods test for that.
    ''' </summary>
    Private ws As Integer
    Private sa As Integer
    Private fp As Integer
    Private wsName As String
    Private sbName As String
    Private fpName As String

    ''' <summary>
    ''' Maps node depth to record type: a root is a watershed, its child a sub-area, its grandchild
    ''' a flow path. Each level found shifts the values up one slot; for a grandchild with Index 2
    ''' under a parent with Index 1 under root 0, the result is ws = 0, sa = 1, fp = 2.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Any runtime error skips only the failing statement and the handler continues.
        On Error Resume Next

        ' Resetting first means a shallower node leaves the deeper levels at -1, which hides the
        ' grids below it.
        ws = -1
        wsName = ""
        sa = -1
        sbName = ""
        fp = -1
        fpName = ""

        ws = e.Node.Index
        wsName = e.Node.Text

        If IsNothing(e.Node.Parent) = False Then
            sa = ws
            sbName = wsName

            ws = e.Node.Parent.Index
            wsName = e.Node.Parent.Text

            If IsNothing(e.Node.Parent.Parent) = False Then
                fp = sa
                fpName = sbName

                sa = ws
                sbName = wsName

                ws = e.Node.Parent.Parent.Index
                wsName = e.Node.Parent.Parent.Text
            End If
        End If

        ' Setting txtWatershed.Text raises txtWatershed_TextChanged, which writes the same name
        ' back to the node and the engine.
        If ws <> -1 Then
            txtWatershed.Text = TcEngine.Watersheds(ws).WatershedName
            txtWatershed.Enabled = True
        Else
            txtWatershed.Enabled = False
        End If

        ' Both grids are rebuilt on every selection; with sa or fp at -1 they show the empty "none
        ' selected" state.
        UpdateSubAreaGrid()

        UpdateFlowPathGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds the sub-area grid and fills seven fixed rows, 0 Name through 6 % Impervious. Row
    ''' positions matter: dgSubArea_MouseDown chooses combo options by row number and the combo
    ''' handler refreshes row 6.
    ''' </summary>
    Private Sub UpdateSubAreaGrid()
        If sa <> -1 Then
            gbSubArea.Text = "Sub-Area Data - '" & sbName & "'"

            ' A fresh table drops rows left from the previous selection before the new ones are
            ' appended.
            CreateSubAreaGrid()
            ' Columns 0 and 2 are writable only while rows are filled, then locked again at the
            ' end, leaving only the Value column open to the user.
            colStyleSA.Item(0).ReadOnly = False
            colStyleSA.Item(2).ReadOnly = False
            dgSubArea.Enabled = True

            ' LoadDataRow appends a row filled with the header strings, and the three Item
            ' assignments overwrite it, so grid row i holds attribute i.
            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(0, 0) = "Name"
            Me.dgSubArea.Item(0, 1) = TcEngine.Watersheds(ws).Areas(sa).AreaName
            Me.dgSubArea.Item(0, 2) = ""

            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(1, 0) = "Flood Zone"
            Me.dgSubArea.Item(1, 1) = TcEngine.Watersheds(ws).Areas(sa).FloodZone
            Me.dgSubArea.Item(1, 2) = ""

            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(2, 0) = "Rainfall Zone"
            Me.dgSubArea.Item(2, 1) = TcEngine.Watersheds(ws).Areas(sa).RainfallZone
            Me.dgSubArea.Item(2, 2) = ""

            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(3, 0) = "Storm Frequency"
            ' When CalcAllFrequency is set the value shown is "All", which matches the first
            ' option the row 3 combo offers.
            If TcEngine.Watersheds(ws).Areas(sa).CalcAllFrequency = True Then
                Me.dgSubArea.Item(3, 1) = "All"
            Else
                Me.dgSubArea.Item(3, 1) = TcEngine.Watersheds(ws).Areas(sa).Frequency
            End If
            Me.dgSubArea.Item(3, 2) = "Years"

            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(4, 0) = "Development Type"
            Me.dgSubArea.Item(4, 1) = TcEngine.Watersheds(ws).Areas(sa).DevType
            Me.dgSubArea.Item(4, 2) = ""

            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(5, 0) = "Soil Type"
            Me.dgSubArea.Item(5, 1) = TcEngine.Watersheds(ws).Areas(sa).SoilType
            Me.dgSubArea.Item(5, 2) = ""

            dataTableSA.LoadDataRow(arrstrSubArea, True)
            Me.dgSubArea.Item(6, 0) = "% Impervious"
            Me.dgSubArea.Item(6, 1) = TcEngine.Watersheds(ws).Areas(sa).PercImp
            Me.dgSubArea.Item(6, 2) = "%"

            ' Sorting would reorder rows and break the fixed row positions the click and change
            ' handlers depend on.
            Me.dgSubArea.AllowSorting = False
            colStyleSA.Item(0).ReadOnly = True
            colStyleSA.Item(2).ReadOnly = True

        Else
            ' Clears the grid to column headers only; dgSubArea.Enabled is not changed on this
            ' path.
            CreateSubAreaGrid()
            gbSubArea.Text = "Sub-Area Data (none selected)"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the flow-path grid. Rows 0 to 5 are fixed; the rows that follow depend on the path
    ''' type, so "Overland" gives 7 rows, "Street" and "Pipe" 8, "Channel" 9, and any other type,
    ''' such as "Natural Channel", only 6.
    ''' </summary>
    Private Sub UpdateFlowPathGrid()
        If fp <> -1 Then
            gbFlowPath.Text = "Flow Path Data - '" & fpName & "'"

            CreateFlowPathGrid()
            colStyleFP.Item(0).ReadOnly = False
            colStyleFP.Item(2).ReadOnly = False
            ' Held in strFlowType so dgFlowPath_MouseDown can later tell a street Width, chosen
            ' from a list, from a channel Width, typed as text.
            strFlowType = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).FlowType
            dgFlowPath.Enabled = True

            dataTableFP.LoadDataRow(arrstrFlowPath, True)
            Me.dgFlowPath.Item(0, 0) = "Name"
            Me.dgFlowPath.Item(0, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).PathName
            Me.dgFlowPath.Item(0, 2) = ""

            dataTableFP.LoadDataRow(arrstrFlowPath, True)
            Me.dgFlowPath.Item(1, 0) = "Type"
            Me.dgFlowPath.Item(1, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).FlowType
            Me.dgFlowPath.Item(1, 2) = ""

            dataTableFP.LoadDataRow(arrstrFlowPath, True)
            Me.dgFlowPath.Item(2, 0) = "Length"
            Me.dgFlowPath.Item(2, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).Length
            Me.dgFlowPath.Item(2, 2) = "ft"

            dataTableFP.LoadDataRow(arrstrFlowPath, True)
            Me.dgFlowPath.Item(3, 0) = "Top Elevation"
            Me.dgFlowPath.Item(3, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).UpElev
            Me.dgFlowPath.Item(3, 2) = "ft"

            dataTableFP.LoadDataRow(arrstrFlowPath, True)
            Me.dgFlowPath.Item(4, 0) = "Bottom Elevation"
            Me.dgFlowPath.Item(4, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).LoElev
            Me.dgFlowPath.Item(4, 2) = "ft"

            dataTableFP.LoadDataRow(arrstrFlowPath, True)
            Me.dgFlowPath.Item(5, 0) = "Contributing Area"
            Me.dgFlowPath.Item(5, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).dblArea
            Me.dgFlowPath.Item(5, 2) = "Acres"

            ' Rows 6 to 8 carry different attributes per type, which is why the flow-path handlers
            ' look up rows by their column 0 label rather than by row number.
            Select Case strFlowType
                Case "Overland"
                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(6, 0) = "Development Type"
                    Me.dgFlowPath.Item(6, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).DevelopmentType
                    Me.dgFlowPath.Item(6, 2) = ""

                Case "Street"
                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(6, 0) = "Width"
                    Me.dgFlowPath.Item(6, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).StreetWidth
                    Me.dgFlowPath.Item(6, 2) = "ft"

                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(7, 0) = "Curb"
                    Me.dgFlowPath.Item(7, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).CurbHeight
                    Me.dgFlowPath.Item(7, 2) = "in"

                Case "Pipe"
                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(6, 0) = "Diameter"
                    Me.dgFlowPath.Item(6, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).GivPipeDia
                    Me.dgFlowPath.Item(6, 2) = "in"

                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(7, 0) = "Mannings"
                    Me.dgFlowPath.Item(7, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).ManningsN
                    Me.dgFlowPath.Item(7, 2) = "n value"

                Case "Channel"
                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(6, 0) = "Width"
                    Me.dgFlowPath.Item(6, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).BottomWidth
                    Me.dgFlowPath.Item(6, 2) = "ft"

                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(7, 0) = "Side Slope"
                    Me.dgFlowPath.Item(7, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).SideSlope
                    Me.dgFlowPath.Item(7, 2) = "H:V"

                    dataTableFP.LoadDataRow(arrstrFlowPath, True)
                    Me.dgFlowPath.Item(8, 0) = "Mannings"
                    Me.dgFlowPath.Item(8, 1) = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).ManningsN
                    Me.dgFlowPath.Item(8, 2) = "n value"
            End Select

            Me.dgFlowPath.AllowSorting = False
            colStyleFP.Item(0).ReadOnly = True
            colStyleFP.Item(2).ReadOnly = True

        Else
            ' Clears the grid to column headers only; dgFlowPath.Enabled is not changed on this
            ' path.
            CreateFlowPathGrid()
            gbFlowPath.Text = "Flow Path Data (none selected)"
        End If
    End Sub


    ''' <summary>
    ''' Style of each grid's Value column; the combo and text editors are added into its TextBox so
    ''' they appear over the cell being edited.
    ''' </summary>
    Private WithEvents dgSubAreaColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Private WithEvents dgFlowPathColumn1 As System.Windows.Forms.DataGridTextBoxColumn

    ''' <summary>
    ''' Recreated on every grid rebuild and bound as the grid's DataSource.
    ''' </summary>
    Private WithEvents dataTableSA As System.Data.DataTable
    Private WithEvents dataTableFP As System.Data.DataTable

    ''' <summary>
    ''' Cell editors for each grid; at most one of each pair is shown for a click, and both are
    ''' pushed behind the column TextBox first.
    ''' </summary>
    Private WithEvents comboControlSA As System.Windows.Forms.ComboBox
    Private WithEvents textControlSA As System.Windows.Forms.TextBox
    Private WithEvents comboControlFP As System.Windows.Forms.ComboBox
    Private WithEvents textControlFP As System.Windows.Forms.TextBox
    Private WithEvents dtp As New DateTimePicker
    Private WithEvents chk As New CheckBox

    ''' <summary>
    ''' Column names for the tables, also used as the placeholder values of each appended row before
    ''' its cells are overwritten.
    ''' </summary>
    Private arrstrSubArea() As String
    Private arrstrFlowPath() As String


    ''' <summary>
    ''' Builds a new three-column string table, binds it to dgSubArea and sets up the table style.
    ''' It is called before each refill and when a sub-area is added from the context menu.
    ''' </summary>
    Public Sub CreateSubAreaGrid()

        Dim dataColumn As System.Data.DataColumn
        dataColumn = Nothing

        ' Index 0 to 2 gives exactly the three columns Attribute, Value and Units.
        ReDim arrstrSubArea(0 To 2)
        arrstrSubArea(0) = "Attribute"
        arrstrSubArea(1) = "Value"
        arrstrSubArea(2) = "Units"

        'make sure that the table doesn't already exist before you create a new one
        If Not IsNothing(Me.dataTableSA) Then Me.dataTableSA = Nothing

        ' The table name "SubArea" is the MappingName the table style must carry to apply to this
        ' table.
        Me.dataTableSA = New System.Data.DataTable("SubArea")

        ' Each column is typed String with an empty default, so unset cells read as "" rather than
        ' DBNull.
        For i = 0 To 2
            dataColumn = New System.Data.DataColumn(arrstrSubArea(i))
            dataColumn.DataType = System.Type.GetType("System.String")
            dataColumn.DefaultValue = ""
            dataTableSA.Columns.Add(dataColumn)
        Next i

        ' Binding comes before the style is added so the style can generate column styles from the
        ' bound table's three columns; colStyleSA.Item(0..2) below relies on them.
        Me.dgSubArea.DataSource = dataTableSA

        ' The style added here is mapped to "SubArea", so unless some style is mapped to
        ' "Controls" this block runs on every call, replacing the style and resetting the column
        ' widths.
        If dgSubArea.TableStyles.Contains("Controls") = False Then
            Dim dgTableStyle As System.Windows.Forms.DataGridTableStyle
            dgTableStyle = New DataGridTableStyle
            dgTableStyle.MappingName = dataTableSA.TableName
            dgSubArea.TableStyles.Clear()
            dgSubArea.TableStyles.Add(dgTableStyle)

            dgTableStyle.RowHeadersVisible = False
            dgTableStyle.PreferredRowHeight = 22
            dgSubArea.BackgroundColor = Color.White

            If Not IsNothing(colStyleSA) Then colStyleSA = Nothing
            ' Must be read again after each style replacement, because the previous collection
            ' belongs to the discarded style.
            colStyleSA = dgSubArea.TableStyles.Item(0).GridColumnStyles
            colStyleSA.Item(0).Width = 100
            colStyleSA.Item(1).Width = 220
            colStyleSA.Item(2).Width = 100
        End If

        ' Refreshed on every rebuild so editors are added to the current style's Value column.
        dgSubAreaColumn1 = dgSubArea.TableStyles.Item(0).GridColumnStyles.Item(1)
    End Sub

    ''' <summary>
    ''' Cell of the last click; all sub-area editor handlers write to this row and column, so a
    ''' MouseDown must come before any editor event.
    ''' </summary>
    Private hitTestGridSA As DataGrid.HitTestInfo

    ''' <summary>
    ''' Decides which editor covers a clicked Value cell. Rows 1 to 4 get a drop-down list with
    ''' fixed choices and the other rows get a text box, prefilled from the cell.
    ''' </summary>
    Private Sub dgSubArea_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSubArea.MouseDown
        Try
            hitTestGridSA = dgSubArea.HitTest(e.X, e.Y)

            If hitTestGridSA Is Nothing Then Exit Sub

            ' The combo list is cleared and refilled on each click, so its choices always match
            ' the row just clicked.
            comboControlSA.Items.Clear()
            comboControlSA.DropDownStyle = ComboBoxStyle.DropDownList
            ' Only column 1 gets an editor; clicks on Attribute or Units cells only set
            ' hitTestGridSA and SaveChanges.
            If hitTestGridSA.Column = 1 Then


                ' Row numbers are the fixed positions from UpdateSubAreaGrid: 1 Flood Zone, 2
                ' Rainfall Zone, 3 Storm Frequency, 4 Development Type.
                Select Case hitTestGridSA.Row
                    Case 1
                        comboControlSA.Items.AddRange(New String() {"1", "2", "3", "4"})
                    Case 2
                        comboControlSA.Items.AddRange(New String() {"J", "J'", "K", "L"})
                    Case 3
                        comboControlSA.Items.AddRange(New String() {"All", "10", "25", "50", "100"})
                    Case 4
                        comboControlSA.Items.AddRange(New String() {"Undeveloped", "Residential", "Commercial", "Industrial"})
                    Case Else
                        comboControlSA.Items.Clear()
                        comboControlSA.Hide()
                        textControlSA.Show()
                End Select
                ' Both editors go to the back first; the chosen one is brought to the front in the
                ' loop below.
                comboControlSA.SendToBack()
                textControlSA.SendToBack()
                ' Walks the table rows to find the clicked one; a click below the last row matches
                ' none, so neither editor is shown.
                For i = 0 To dataTableSA.Rows.Count - 1
                    If hitTestGridSA.Row = i Then
                        If i = 1 Or i = 2 Or i = 3 Or i = 4 Then
                            ' The combo rows here are the same rows 1 to 4 that received list
                            ' items above.
                            dgSubAreaColumn1.TextBox.Controls.Add(comboControlSA)

                            comboControlSA.Show()
                            ' Setting the text raises the change events of the editor, so the
                            ' current value is written back to the cell and engine once on each
                            ' click.
                            comboControlSA.Text = dgSubArea.Item(i, 1)
                            comboControlSA.BringToFront()
                            textControlSA.Hide()

                        Else
                            dgSubAreaColumn1.TextBox.Controls.Add(textControlSA)

                            textControlSA.Show()
                            textControlSA.Text = dgSubArea.Item(i, 1)
                            textControlSA.BringToFront()

                            comboControlSA.Hide()
                        End If
                    End If

                    dgSubAreaColumn1.TextBox.BackColor = Color.White
                Next i
            End If
            ' Set on any mouse down in the grid, whether or not a value then changes.
            SaveChanges = True
        Catch excp As Exception
            MessageBox.Show(excp.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Writes a list choice into the clicked cell, then passes the row's label and new value to the
    ''' sub-area's SetVariable.
    ''' </summary>
    Private Sub comboControlSA_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboControlSA.SelectedValueChanged
        dgSubArea.Item(hitTestGridSA.Row, hitTestGridSA.Column) = comboControlSA.Text
        ' SetVariable is keyed by the label from column 0, for example "Development Type", not by
        ' row number.
        TcEngine.Watersheds(ws).Areas(sa).SetVariable(dgSubArea.Item(hitTestGridSA.Row, 0), comboControlSA.Text)
        'if the combo box selection calls for a change then make the change
        If TcEngine.Watersheds(ws).Areas(sa).PercImp <> dgSubArea.Item(6, 1) Then
            ' Row 6 is % Impervious; the engine value is copied in whenever it differs from the
            ' grid after SetVariable.
            dgSubArea.Item(6, 1) = TcEngine.Watersheds(ws).Areas(sa).PercImp
        End If
    End Sub
    ''' <summary>
    ''' ValidateKeyPress returns True to reject the key for that attribute; setting e.Handled to
    ''' True stops the character reaching the editor.
    ''' </summary>
    Private Sub comboControlSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles comboControlSA.KeyPress
        e.Handled = TcEngine.Watersheds(ws).Areas(sa).ValidateKeyPress(dgSubArea.Item(hitTestGridSA.Row, 0), e)
    End Sub

    ''' <summary>
    ''' Every keystroke is written to the cell and engine at once, with no separate commit step.
    ''' </summary>
    Private Sub textControlSA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textControlSA.TextChanged
        dgSubArea.Item(hitTestGridSA.Row, hitTestGridSA.Column) = (textControlSA.Text)
        TcEngine.Watersheds(ws).Areas(sa).SetVariable(dgSubArea.Item(hitTestGridSA.Row, 0), textControlSA.Text)
        ' For the Name row the tree node text follows too; nodes are found by ws and sa, relying
        ' on tree order matching engine order.
        If dgSubArea.Item(hitTestGridSA.Row, 0) = "Name" Then
            If ws <> -1 Then
                If sa <> -1 Then
                    TreeView1.Nodes(ws).Nodes(sa).Text = textControlSA.Text
                End If
            End If
        End If
    End Sub

    Private Sub textControlSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textControlSA.KeyPress
        e.Handled = TcEngine.Watersheds(ws).Areas(sa).ValidateKeyPress(dgSubArea.Item(hitTestGridSA.Row, 0), e)
    End Sub

    ''' <summary>
    ''' Type of the flow path now shown, set in UpdateFlowPathGrid.
    ''' </summary>
    Private strFlowType As String

    ''' <summary>
    ''' Same steps as CreateSubAreaGrid for the flow-path grid, with the table and style mapped to
    ''' "FlowPath".
    ''' </summary>
    Public Sub CreateFlowPathGrid()

        Dim dataColumn As System.Data.DataColumn
        dataColumn = Nothing


        ReDim arrstrFlowPath(0 To 2)
        arrstrFlowPath(0) = "Attribute"
        arrstrFlowPath(1) = "Value"
        arrstrFlowPath(2) = "Units"


        ' Replaces the previous table each time, so rows from the earlier path or type are
        ' dropped.
        Me.dataTableFP = New System.Data.DataTable("FlowPath")

        For i = 0 To 2
            dataColumn = New System.Data.DataColumn(arrstrFlowPath(i))
            dataColumn.DataType = System.Type.GetType("System.String")
            dataColumn.DefaultValue = ""
            dataTableFP.Columns.Add(dataColumn)
        Next i

        Me.dgFlowPath.DataSource = dataTableFP

        ' As in CreateSubAreaGrid, the style is mapped to "FlowPath", so this block rebuilds the
        ' style and widths unless a "Controls" style exists.
        If dgFlowPath.TableStyles.Contains("Controls") = False Then
            Dim dgTableStyle As System.Windows.Forms.DataGridTableStyle
            dgTableStyle = New DataGridTableStyle
            dgTableStyle.MappingName = dataTableFP.TableName
            dgFlowPath.TableStyles.Clear()
            dgFlowPath.TableStyles.Add(dgTableStyle)

            dgTableStyle.RowHeadersVisible = False
            dgTableStyle.PreferredRowHeight = 22
            dgFlowPath.BackgroundColor = Color.White

            If Not IsNothing(colStyleFP) Then colStyleFP = Nothing
            colStyleFP = dgFlowPath.TableStyles.Item(0).GridColumnStyles
            colStyleFP.Item(0).Width = 100
            colStyleFP.Item(1).Width = 220
            colStyleFP.Item(2).Width = 100
        End If

        ' Must follow the style setup so it refers to the current style's Value column.
        dgFlowPathColumn1 = dgFlowPath.TableStyles.Item(0).GridColumnStyles.Item(1)
    End Sub

    ''' <summary>
    ''' Cell of the last click in the flow-path grid; read by all flow-path editor handlers.
    ''' </summary>
    Private hitTestGridFP As DataGrid.HitTestInfo

    ''' <summary>
    ''' Like dgSubArea_MouseDown, but chooses the editor by the row's label because type-specific
    ''' rows sit at different positions for different flow types.
    ''' </summary>
    Private Sub dgFlowPath_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFlowPath.MouseDown
        Try
            'if the program went through the combobox column, then
            'show the combobox.
            hitTestGridFP = dgFlowPath.HitTest(e.X, e.Y)

            If hitTestGridFP Is Nothing Then Exit Sub

            ' Clearing on every click keeps choices from a previous row out of the list.
            comboControlFP.DropDownStyle = ComboBoxStyle.DropDownList
            comboControlFP.Items.Clear()

            ' Only column 1 gets an editor; clicks elsewhere only set hitTestGridFP and
            ' SaveChanges.
            If hitTestGridFP.Column = 1 Then
                ' The label in column 0 of the clicked row decides the choices, for example "Curb"
                ' gives the heights 6 and 8.
                Select Case CStr(dgFlowPath(hitTestGridFP.Row, 0))
                    Case "Type"
                        ' fp = 0 is the first path of the sub-area, which is offered only
                        ' "Overland"; later paths may not choose "Overland".
                        If fp = 0 Then
                            comboControlFP.Items.AddRange(New String() {"Overland"})
                        Else
                            comboControlFP.Items.AddRange(New String() {"Natural Channel", "Street", "Pipe", "Channel"})
                        End If

                    Case "Overland Type"
                        comboControlFP.Items.AddRange(New String() {"Valley", "Mountain"})

                    Case "Development Type"
                        comboControlFP.Items.AddRange(New String() {"Undeveloped", "Residential", "Commercial", "Industrial"})

                    ' Only streets have set widths; a channel's Width row adds nothing here and
                    ' gets the text box below.
                    Case "Width"
                        If strFlowType = "Street" Then
                            comboControlFP.Items.AddRange(New String() {"32", "40"})
                        End If

                    Case "Curb"
                        comboControlFP.Items.AddRange(New String() {"6", "8"})

                    ' Diameter choices are whole inches, shown with units "in" in the grid.
                    Case "Diameter"
                        comboControlFP.Items.AddRange(New String() {"3", "6", "9", "12", "15", "18", "21", "24", "27", "30", "33", "36", "39", "42", "48", "54", "60", "66", "72", "78", "84", "90", "96"})

                    Case Else
                        comboControlFP.Items.Clear()
                        comboControlFP.Hide()
                        textControlFP.Show()
                End Select
                comboControlFP.SendToBack()
                textControlFP.SendToBack()
                ' Same row search as the sub-area grid; only the clicked row gets an editor.
                For i = 0 To dataTableFP.Rows.Count - 1

                    If hitTestGridFP.Row = i Then
                        Dim strAttribute As String = CStr(dgFlowPath.Item(hitTestGridFP.Row, 0))
                        ' And binds tighter than Or, so Width gets the combo only when strFlowType
                        ' is "Street"; every other label not listed gets the text box.
                        If strAttribute = "Type" Or strAttribute = "Development Type" Or strAttribute = "Overland Type" Or strFlowType = "Street" And strAttribute = "Width" Or strAttribute = "Curb" Or strAttribute = "Diameter" Then
                            dgFlowPathColumn1.TextBox.Controls.Add(comboControlFP)
                            comboControlFP.Show()
                            ' Setting the text here raises the editor's change events, writing the
                            ' current value back once.
                            comboControlFP.Text = dgFlowPath.Item(i, 1)
                            comboControlFP.BringToFront()

                            textControlFP.Hide()
                        Else
                            dgFlowPathColumn1.TextBox.Controls.Add(textControlFP)
                            textControlFP.Show()
                            textControlFP.Text = dgFlowPath.Item(i, 1)
                            textControlFP.BringToFront()

                            comboControlFP.Hide()
                        End If
                    End If

                    dgFlowPathColumn1.TextBox.BackColor = Color.White
                Next i
            End If
            ' Marks the project changed on any click in the grid.
            SaveChanges = True
        Catch excp As Exception
            MessageBox.Show(excp.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Writes a list choice to the clicked cell and the flow path record, through SetVariable with
    ''' -1 for its three trailing arguments.
    ''' </summary>
    Private Sub comboControlFP_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboControlFP.SelectedValueChanged
        dgFlowPath.Item(hitTestGridFP.Row, hitTestGridFP.Column) = comboControlFP.Text
        ' A change of Type alters which rows the grid needs, so that case is handled apart from
        ' the rest.
        If dgFlowPath.Item(hitTestGridFP.Row, 0) = "Type" Then
            ' Only a real change is applied; choosing the current type again would otherwise
            ' rebuild the grid for nothing.
            If comboControlFP.Text <> TcEngine.Watersheds(ws).Areas(sa).Paths(fp).FlowType Then
                TcEngine.Watersheds(ws).Areas(sa).Paths(fp).SetVariable(dgFlowPath.Item(hitTestGridFP.Row, 0), comboControlFP.Text, -1, -1, -1)
                ' Rebuilding swaps the type rows, for example Street to Pipe replaces Width and
                ' Curb with Diameter and Mannings.
                UpdateFlowPathGrid()
            End If
        Else
            TcEngine.Watersheds(ws).Areas(sa).Paths(fp).SetVariable(dgFlowPath.Item(hitTestGridFP.Row, 0), comboControlFP.Text, -1, -1, -1)
        End If
    End Sub
    ''' <summary>
    ''' Key filtering for the flow-path combo, handled the same way as for the sub-area editors.
    ''' </summary>
    Private Sub comboControlFP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles comboControlFP.KeyPress
        e.Handled = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).ValidateKeyPress(dgFlowPath.Item(hitTestGridFP.Row, 0), e)
    End Sub

    ''' <summary>
    ''' Writes each keystroke to the cell and the engine; the tree node is renamed when the row is
    ''' Name.
    ''' </summary>
    Private Sub textControlFP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textControlFP.TextChanged
        dgFlowPath.Item(hitTestGridFP.Row, hitTestGridFP.Column) = (textControlFP.Text)
        ' Unlike the combo handler, this call passes the current ws, sa and fp as the trailing
        ' arguments rather than -1.
        TcEngine.Watersheds(ws).Areas(sa).Paths(fp).SetVariable(dgFlowPath.Item(hitTestGridFP.Row, 0), textControlFP.Text, ws, sa, fp)
        ' The grandchild node is found by ws, sa and fp, which works only while tree order matches
        ' engine order.
        If dgFlowPath.Item(hitTestGridFP.Row, 0) = "Name" Then
            If ws <> -1 Then
                If sa <> -1 Then
                    If fp <> -1 Then
                        TreeView1.Nodes(ws).Nodes(sa).Nodes(fp).Text = textControlFP.Text
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the flow path's key filter to typing in the text editor.
    ''' </summary>
    Private Sub textControlFP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textControlFP.KeyPress
        e.Handled = TcEngine.Watersheds(ws).Areas(sa).Paths(fp).ValidateKeyPress(dgFlowPath.Item(hitTestGridFP.Row, 0), e)
    End Sub

    ''' <summary>
    ''' On a right-click, records which node was hit into the *Right fields, using the same depth
    ''' shifting as TreeView1_AfterSelect, then builds and shows the context menu.
    ''' </summary>
    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        Dim tn As TreeNode

        ' Only the right button opens the menu; the selection itself was already set in
        ' TreeView1_MouseDown.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' GetNodeAt returns Nothing over empty space, which gives the blank-area menu.
            tn = TreeView1.GetNodeAt(e.X, e.Y)
            If IsNothing(tn) = False Then
                ' Resetting first keeps levels deeper than the clicked node at -1, which
                ' ContextHandler tests to choose the menu items.
                wsRight = -1
                wsRightName = ""
                sbRight = -1
                sbRightName = ""
                fpRight = -1
                fpRightName = ""
                wsRight = tn.Index
                wsRightName = tn.Text

                If IsNothing(tn.Parent) = False Then
                    sbRight = wsRight
                    sbRightName = wsRightName

                    wsRight = tn.Parent.Index
                    wsRightName = tn.Parent.Text

                    If IsNothing(tn.Parent.Parent) = False Then
                        fpRight = sbRight
                        fpRightName = sbRightName

                        sbRight = wsRight
                        sbRightName = wsRightName

                        wsRight = tn.Parent.Parent.Index
                        wsRightName = tn.Parent.Parent.Text
                    End If
                End If

                ' Flag 1 asks for the item menu built from the *Right fields just set.
                ContextHandler(TreeView1, e, 1)

                TreeView1.ContextMenu.Show(TreeView1, New Point(e.X, e.Y))
            Else
                ' Flag 0 asks for the blank-area menu; the *Right fields keep values from an
                ' earlier right-click.
                ContextHandler(TreeView1, e, 0)

                TreeView1.ContextMenu.Show(TreeView1, New Point(e.X, e.Y))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills ContextMenu1 from the flag and the *Right fields. CMenuClick matches clicked captions
    ''' against strings rebuilt from the same name fields, so they must not change between showing
    ''' the menu and the click.
    ''' </summary>
    Protected Sub ContextHandler(ByVal sender As Object, ByVal e As System.EventArgs, ByVal flag As Byte)
        ' Cleared first so items do not pile up across right-clicks.
        ContextMenu1.MenuItems.Clear()
        ' Blank area: new watershed and the two tree-wide expand and collapse actions.
        If flag = 0 Then
            AddContextMenu("New Watershed")
            AddContextMenu("Expand All")
            AddContextMenu("Collapse All")
        ElseIf fpRight = -1 And sbRight = -1 Then
            AddContextMenu("Delete Watershed '" & wsRightName & "'")
            AddContextMenu("New Sub-Area for Watershed '" & wsRightName & "'")
        ElseIf fpRight = -1 Then
            AddContextMenu("Delete Sub-Area '" & sbRightName & "'")
            AddContextMenu("New Flow Path for Sub-Area '" & sbRightName & "'")
        Else
            AddContextMenu("Delete Flow Path '" & fpRightName & "'")
        End If
    End Sub

    ''' <summary>
    ''' Selecting the node under the pointer on any button press means SelectedNode is the
    ''' right-clicked node when the menu acts on it; clicking empty space sets it to Nothing.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        ContextMenu1.MenuItems.Clear()
        ' Setting SelectedNode raises AfterSelect, which updates the selection fields and both
        ' grids.
        TreeView1.SelectedNode = TreeView1.GetNodeAt(e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Keeps the layout proportional: the tree takes half the width change, the right-hand controls
    ''' move right by the same half, and the two stacked groups split the height change.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Errors skip only the failing statement, so one failing control does not stop the rest
        ' from being moved.
        On Error Resume Next

        ' Ignored until Load sets the baseline size.
        If FormWidthHeightInitialized = True Then
            Dim WidthChange As Integer
            Dim HeightChange As Integer
            Dim p As Point

            ' Widening from 800 to 900 and heightening from 600 to 700 gives 100 and 100: the tree
            ' becomes 50 wider and 100 taller, and the right column moves 50 right.
            WidthChange = Me.Width - FormWidthSave
            HeightChange = Me.Height - FormHeightSave

            lblFilePathAndName.Width += WidthChange

            ' Halves are Double values; any fraction is rounded when converted back to an Integer
            ' size.
            TreeView1.Width += WidthChange / 2
            TreeView1.Height += HeightChange

            p.X = lblEngineer.Location.X + WidthChange / 2
            p.Y = lblEngineer.Location.Y
            lblEngineer.Location = p

            p.X = txtEngineer.Location.X + WidthChange / 2
            p.Y = txtEngineer.Location.Y
            txtEngineer.Location = p

            p.X = lblConsultant.Location.X + WidthChange / 2
            p.Y = lblConsultant.Location.Y
            lblConsultant.Location = p

            p.X = txtConsultant.Location.X + WidthChange / 2
            p.Y = txtConsultant.Location.Y
            txtConsultant.Location = p

            p.X = lblWatershed.Location.X + WidthChange / 2
            p.Y = lblWatershed.Location.Y
            lblWatershed.Location = p

            p.X = txtWatershed.Location.X + WidthChange / 2
            p.Y = txtWatershed.Location.Y
            txtWatershed.Location = p

            p.X = lblDate.Location.X + WidthChange / 2
            p.Y = lblDate.Location.Y
            lblDate.Location = p

            p.X = dtpDate.Location.X + WidthChange / 2
            p.Y = dtpDate.Location.Y
            dtpDate.Location = p

            p.X = lblProject.Location.X + WidthChange / 2
            p.Y = lblProject.Location.Y
            lblProject.Location = p

            p.X = txtProject.Location.X + WidthChange / 2
            p.Y = txtProject.Location.Y
            txtProject.Location = p

            ' The sub-area group stays at the top, growing by half the width and height changes.
            p.X = gbSubArea.Location.X + WidthChange / 2
            p.Y = gbSubArea.Location.Y
            gbSubArea.Location = p
            gbSubArea.Width += WidthChange / 2
            gbSubArea.Height += HeightChange / 2
            dgSubArea.Width += WidthChange / 2
            dgSubArea.Height += HeightChange / 2

            ' The flow-path group sits below it, so it moves down by the half height the sub-area
            ' group gained and grows by the other half.
            p.X = gbFlowPath.Location.X + WidthChange / 2
            p.Y = gbFlowPath.Location.Y + HeightChange / 2
            gbFlowPath.Location = p
            gbFlowPath.Width += WidthChange / 2
            gbFlowPath.Height += HeightChange / 2
            dgFlowPath.Width += WidthChange / 2
            dgFlowPath.Height += HeightChange / 2
            ' Saving the new size makes the next resize work from this size rather than the
            ' original one.
            FormWidthSave = Me.Width
            FormHeightSave = Me.Height
        End If
    End Sub


    ''' <summary>
    ''' Offers to save changes, then shows the open dialog; if the engine reads the file, it refills
    ''' the header fields and rebuilds the tree from the engine records.
    ''' </summary>
    Private Sub MenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemOpen.Click
        ' Errors skip only the failing statement and the handler carries on.
        On Error Resume Next

        ' The prompt names OpenFileDialog1.FileName, which Save As also updates.
        If FileIsOpen = True And SaveChanges = True Then
            If MsgBox("Save changes to file '" & OpenFileDialog1.FileName & "'?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                TcEngine.SaveFile(OpenFileDialog1.FileName)
            End If
        End If

        ' Cleared before the dialog, so a cancelled open also drops the changed flag.
        SaveChanges = False

        ' The filter lists the project extension first and selects it by default.
        OpenFileDialog1.DefaultExt = "vtc"
        OpenFileDialog1.Filter = "Dorlalix County Tc Files (*.vtc)|*.vtc|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1

        ' Cancel keeps the name the dialog was given, so only OK opens a file.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK And OpenFileDialog1.FileName <> "" Then
            ' ReadFile's result decides whether the form is refilled; on False the tree and fields
            ' are left as they were.
            FileIsOpen = TcEngine.ReadFile(OpenFileDialog1.FileName)

            If FileIsOpen = True Then
                FileIsOpen = True
                txtEngineer.Enabled = True
                txtConsultant.Enabled = True
                txtProject.Enabled = True
                dtpDate.Enabled = True

                TreeView1.Enabled = True
                TreeView1.Nodes.Clear()
                ' Nothing is selected in the loaded project, so no edit reaches it by the old
                ' indexes.
                ClearSelection()
                MenuItemSave.Enabled = True
                MenuItemSaveAs.Enabled = True

                ' Setting these raises their change handlers, which write the same values back to
                ' the engine.
                txtEngineer.Text = TcEngine.EngineerName
                txtConsultant.Text = TcEngine.ConsultantName
                txtProject.Text = TcEngine.ProjectName
                dtpDate.Value = TcEngine.Today

                ' These loops declare local ws, sa and fp that shadow the selection fields. Nodes
                ' are added in engine order, which lets a node Index serve as an engine index.
                For ws As Long = 0 To TcEngine.NumWatersheds - 1
                    ' One root node per watershed, then child and grandchild nodes for its
                    ' sub-areas and paths.
                    Dim tn1 As TreeNode
                    tn1 = New TreeNode(TcEngine.Watersheds(ws).WatershedName)
                    TreeView1.Nodes.Add(tn1)

                    For sa As Long = 0 To TcEngine.Watersheds(ws).NumAreas - 1
                        Dim tn2 As TreeNode
                        tn2 = New TreeNode(TcEngine.Watersheds(ws).Areas(sa).AreaName)
                        tn1.Nodes.Add(tn2)

                        For fp As Long = 0 To TcEngine.Watersheds(ws).Areas(sa).NumPaths - 1
                            Dim tn3 As TreeNode
                            tn3 = New TreeNode(TcEngine.Watersheds(ws).Areas(sa).Paths(fp).PathName)
                            tn2.Nodes.Add(tn3)
                        Next fp
                    Next sa
                Next ws

                ' Title and path label show the file now open.
                Me.Text = "Dorlalix County Tc Calculator"
                lblFilePathAndName.Text = TcEngine.FilePathAndName
                ' Giving Save a name means Save and Compute write to the opened file without
                ' asking for one.
                SaveFileDialog1.FileName = TcEngine.FilePathAndName
                ' All levels are expanded so every flow path is visible after loading.
                TreeView1.ExpandAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers to save, then empties the tree, grids and engine and disables the project fields
    ''' until a watershed is added.
    ''' </summary>
    Private Sub MenuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemNew.Click
        If FileIsOpen = True And SaveChanges = True Then
            If MsgBox("Save changes to file '" & OpenFileDialog1.FileName & "'?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                TcEngine.SaveFile(OpenFileDialog1.FileName)
            End If
        End If
        ' Cleared after the prompt so the empty project does not ask again.
        SaveChanges = False

        ' The tree is enabled so the blank-area context menu can be used to add the first
        ' watershed.
        TreeView1.Nodes.Clear()
        TreeView1.Enabled = True
        MenuItemSave.Enabled = True
        MenuItemSaveAs.Enabled = True

        SaveFileDialog1.FileName = ""
        lblFilePathAndName.Text = SaveFileDialog1.FileName

        ' With FileIsOpen False no later New or Open prompts to save until a file has been opened
        ' again.
        FileIsOpen = False

        ' Both right-click and selection indexes are reset so no handler reaches a record about to
        ' be deleted.
        wsRight = -1
        wsRightName = ""
        sbRight = -1
        sbRightName = ""
        fpRight = -1
        fpRightName = ""
        ws = -1
        sa = -1
        fp = -1
        wsName = ""
        sbName = ""
        fpName = ""

        ' With fp and sa at -1 both updates take their empty "none selected" branch.
        UpdateFlowPathGrid()
        UpdateSubAreaGrid()
        dgFlowPath.Enabled = False
        dgSubArea.Enabled = False

        ' Project fields stay disabled until NewWatershed turns them back on.
        txtWatershed.Enabled = False
        txtEngineer.Enabled = False
        txtConsultant.Enabled = False
        txtProject.Enabled = False
        dtpDate.Enabled = False

        ' Each watershed is removed by its index, last first, and the count is zeroed afterwards.
        For i = TcEngine.NumWatersheds - 1 To 0 Step -1
            TcEngine.Watersheds(i).DeleteWatershed(i)
        Next i
        ' The count is zeroed directly after the deletions.
        TcEngine.NumWatersheds = 0
    End Sub

    ''' <summary>
    ''' Writes to the name already held by SaveFileDialog1 and records it as the engine's file path.
    ''' </summary>
    Private Sub MenuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSave.Click
        ' An empty name means nothing has been opened or saved yet.
        If SaveFileDialog1.FileName <> "" Then
            TcEngine.SaveFile(SaveFileDialog1.FileName)
            TcEngine.FilePathAndName = SaveFileDialog1.FileName
            Me.Text = "Dorlalix County Tc Calculator"
            lblFilePathAndName.Text = TcEngine.FilePathAndName
        Else
            ' With no name yet, Save works as Save As.
            MenuItemSaveAs_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' End stops the program at once without the save prompt that New and Open offer.
    ''' </summary>
    Private Sub MenuItemExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExit.Click
        End
    End Sub

    ''' <summary>
    ''' Asks for a file name, starting from the last opened or saved one, then saves through
    ''' SaveFileAs.
    ''' </summary>
    Private Sub MenuItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaveAs.Click
        SaveFileDialog1.FileName = OpenFileDialog1.FileName
        SaveFileDialog1.DefaultExt = "vtc"
        SaveFileDialog1.Filter = "Dorlalix County Tc Files (*.vtc)|*.vtc|All files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1

        ' Cancel leaves every name unchanged and saves nothing.
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            If SaveFileDialog1.FileName <> "" Then
                TcEngine.SaveFileAs(SaveFileDialog1.FileName)
                ' Copying the name into OpenFileDialog1 makes the save prompts in New and Open
                ' name this file.
                OpenFileDialog1.FileName = SaveFileDialog1.FileName
                TcEngine.FilePathAndName = SaveFileDialog1.FileName
                Me.Text = "Dorlalix County Tc Calculator"
                lblFilePathAndName.Text = TcEngine.FilePathAndName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke updates the engine's engineer name.
    ''' </summary>
    Private Sub txtEngineer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEngineer.TextChanged
        TcEngine.UpdateEngineerName(txtEngineer.Text)
    End Sub

    ''' <summary>
    ''' Keeps the engine's date matching the picker, including when Open sets the picker.
    ''' </summary>
    Private Sub dtpVTC_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        TcEngine.UpdateDate(dtpDate.Value)
    End Sub

    Private Sub MenuItemNewWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Hello World!")
    End Sub

    ''' <summary>
    ''' Appends one context menu item; all items share CMenuClick, which tells them apart by
    ''' caption.
    ''' </summary>
    Private Sub AddContextMenu(ByVal Caption As String, Optional ByVal IsEnabled As Boolean = True)
        Dim Temp_MenuItem As New MenuItem
        Temp_MenuItem.Text = Caption
        Temp_MenuItem.Enabled = IsEnabled
        ContextMenu1.MenuItems.Add(Temp_MenuItem)
        ' The handler is attached to each new item; Clear in ContextHandler and
        ' TreeView1_MouseDown removes the items.
        AddHandler Temp_MenuItem.Click, AddressOf CMenuClick
    End Sub
    ''' <summary>
    ''' Runs the action whose caption was clicked, then clears the grids if a delete left nothing
    ''' selected.
    ''' </summary>
    Private Sub CMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim txt As String

        ' The sender is the MenuItem built by AddContextMenu, so its text is the caption to match.
        txt = CType(sender, MenuItem).Text

        ' The Delete and New cases compare against captions rebuilt from the *Right names, exactly
        ' as ContextHandler built them.
        Select Case txt
            ' Inputs are disabled here and turned back on at the end of NewWatershed.
            Case "New Watershed"
                txtEngineer.Enabled = False
                txtConsultant.Enabled = False
                txtProject.Enabled = False
                dtpDate.Enabled = False
                dgSubArea.Enabled = False
                dgFlowPath.Enabled = False

                NewWatershed()

            Case "Expand All"
                TreeView1.ExpandAll()

            Case "Collapse All"
                TreeView1.CollapseAll()

            ' Confirms first; a No leaves the engine and the tree as they were.
            Case "Delete Watershed '" & wsRightName & "'"
                If MsgBox("Delete Watershed '" & wsRightName & "'?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                    TcEngine.Watersheds(ws).DeleteWatershed(wsRight)
                    ' TreeView1_MouseDown selected the right-clicked node, so SelectedNode is the
                    ' node named in the caption.
                    TreeView1.SelectedNode.Remove()
                End If

            ' The grid is reset and inputs disabled before NewSubArea adds the record and turns
            ' them back on.
            Case "New Sub-Area for Watershed '" & wsRightName & "'"
                CreateSubAreaGrid()
                txtEngineer.Enabled = False
                txtConsultant.Enabled = False
                txtProject.Enabled = False
                dtpDate.Enabled = False
                dgSubArea.Enabled = False
                dgFlowPath.Enabled = False

                NewSubArea()

            Case "Delete Sub-Area '" & sbRightName & "'"
                If MsgBox("Delete Sub-Area '" & sbRightName & "' from Watershed '" & wsRightName & "'?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                    ' Removes sub-area sbRight of watershed wsRight from the engine, then its
                    ' node, which is the node right-clicked.
                    TcEngine.Watersheds(wsRight).Areas(sbRight).DeleteSubArea(wsRight, sbRight)
                    TreeView1.SelectedNode.Remove()
                End If

            ' Same pattern for a flow path under the right-clicked sub-area; NewFlowPath
            ' re-enables the inputs.
            Case "New Flow Path for Sub-Area '" & sbRightName & "'"
                CreateFlowPathGrid()
                txtEngineer.Enabled = False
                txtConsultant.Enabled = False
                txtProject.Enabled = False
                dtpDate.Enabled = False
                dgFlowPath.Enabled = False

                NewFlowPath()

            ' Removes path fpRight from the engine, then the selected node, after confirmation.
            Case "Delete Flow Path '" & fpRightName & "'"
                If MsgBox("Delete Flow Path '" & fpRightName & "' from Sub-Area '" & sbRightName & "' and Watershed '" & wsRightName & "'?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                    TcEngine.Watersheds(wsRight).Areas(sbRight).Paths(fpRight).DeleteFlowPath(wsRight, sbRight, fpRight)
                    TreeView1.SelectedNode.Remove()
                End If
        End Select

        ' A delete that leaves no node selected raises no AfterSelect under Mono, so the grids
        ' and the watershed box are cleared here rather than left on the deleted record.
        If txt.StartsWith("Delete") And TreeView1.SelectedNode Is Nothing Then ClearSelection()
    End Sub

    ''' <summary>
    ''' Leaves no watershed, sub-area or flow path selected, with both grids and the watershed box
    ''' showing none.
    ''' </summary>
    Private Sub ClearSelection()
        ' With all three at -1 both updates below take their empty branch.
        ws = -1
        sa = -1
        fp = -1
        UpdateSubAreaGrid()
        UpdateFlowPathGrid()
        txtWatershed.Enabled = False
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Adds a path named "FlowPath" to sub-area sbRight of watershed wsRight and a matching child
    ''' node under the right-clicked sub-area node.
    ''' </summary>
    Private Sub NewFlowPath()
        TcEngine.Watersheds(wsRight).Areas(sbRight).AddFlowPath(wsRight, sbRight, "FlowPath")
        ' SelectedNode is the right-clicked sub-area, set by TreeView1_MouseDown; the node text
        ' matches the engine's default name.
        TreeView1.SelectedNode.Nodes.Add("FlowPath")
        TreeView1.SelectedNode.Expand()

        SaveChanges = True

        txtEngineer.Enabled = True
        txtConsultant.Enabled = True
        txtProject.Enabled = True
        dtpDate.Enabled = True
        dgSubArea.Enabled = True
        dgFlowPath.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds a sub-area named "SubArea" to watershed wsRight and a matching child under the
    ''' right-clicked watershed node.
    ''' </summary>
    Private Sub NewSubArea()
        ' The engine call gets the watershed index wsRight along with the default name.
        TcEngine.Watersheds(wsRight).AddSubArea(wsRight, "SubArea")
        TreeView1.SelectedNode.Nodes.Add("SubArea")
        TreeView1.SelectedNode.Expand()

        SaveChanges = True

        txtEngineer.Enabled = True
        txtConsultant.Enabled = True
        txtProject.Enabled = True
        dtpDate.Enabled = True
        dgSubArea.Enabled = True
        dgFlowPath.Enabled = True
    End Sub

    Private Sub btnCancel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnCancel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Adds a watershed named "Watershed" to the engine and a matching root node, then turns the
    ''' inputs back on.
    ''' </summary>
    Private Sub NewWatershed()
        ' Its node is appended to the root list; tree selection later uses that node's Index as
        ' the engine index.
        TcEngine.AddWatershed("Watershed")
        TreeView1.Nodes.Add("Watershed")

        SaveChanges = True

        txtEngineer.Enabled = True
        txtConsultant.Enabled = True
        txtProject.Enabled = True
        dtpDate.Enabled = True
        dgSubArea.Enabled = True
        dgFlowPath.Enabled = True
    End Sub

    ''' <summary>
    ''' Maps toolbar buttons by position to menu handlers, so reordering the buttons changes which
    ''' action each one runs.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' Positions 0 to 4 are New, Open, Save, Compute and View Report; any other position does
        ' nothing.
        Select Case ToolBar1.Buttons.IndexOf(e.Button)
            Case 0
                MenuItemNew_Click(sender, e)
            Case 1
                MenuItemOpen_Click(sender, e)
            Case 2
                MenuItemSave_Click(sender, e)
            Case 3
                MenuItemCompute_Click(sender, e)
            Case 4
                MenuItemViewReport_Click(sender, e)
        End Select
    End Sub


    ''' <summary>
    ''' Writes the project with WriteFile and opens the results form.
    ''' </summary>
    Private Sub MenuItemCompute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemCompute.Click
        ' Created before the Try; shown only after a file has been written.
        Dim results As New Results

        Try

            ' Compute needs a file name. With none set, the user is asked for one; if still none,
            ' nothing is written and no results form opens. An exception here is shown.
            If SaveFileDialog1.FileName = "" Then
                MenuItemSaveAs_Click(sender, e)
            End If

            If SaveFileDialog1.FileName <> "" Then
                ' The results form is shown only after WriteFile returns without an exception.
                TcEngine.WriteFile(SaveFileDialog1.FileName)

                results.Show()
            End If
        Catch e2 As Exception
            MessageBox.Show(e2.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the results form if a file name is set, without writing anything first.
    ''' </summary>
    Private Sub MenuItemViewReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemViewReport.Click
        Dim results As New Results

        Try
            ' Only the presence of a name is checked, not that Compute has run for it; any
            ' exception is discarded without a message.
            If SaveFileDialog1.FileName <> "" Then
                results.Show()

            Else
                MsgBox("No file found.  Please compute results before attempting to view the report")
            End If
        Catch e2 As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renames both the root node and the engine watershed for the current selection; with ws at -1
    ''' the text is ignored.
    ''' </summary>
    Private Sub txtWatershed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWatershed.TextChanged
        ' Node lookup by ws relies on root nodes being in engine order.
        If ws <> -1 Then
            TreeView1.Nodes(ws).Text = txtWatershed.Text
            TcEngine.Watersheds(ws).WatershedName = txtWatershed.Text
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke updates the engine's consultant name.
    ''' </summary>
    Private Sub txtConsultant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConsultant.TextChanged
        TcEngine.UpdateConsultantName(txtConsultant.Text)
    End Sub

    ''' <summary>
    ''' Each keystroke updates the engine's project name.
    ''' </summary>
    Private Sub txtProject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProject.TextChanged
        TcEngine.UpdateProjectName(txtProject.Text)
    End Sub

    ''' <summary>
    ''' Opens the compiled help file in the executable's folder at the keyword index entry "Main
    ''' Window".
    ''' </summary>
    Private Sub MenuItemContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemContents.Click
        Dim strTheHelpFileDirectoryLastBitAndName As String
        ' The help file must sit beside the executable; the path is joined with a backslash
        ' separator.
        strTheHelpFileDirectoryLastBitAndName = IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\AlreDexHelp.chm"
        Help.ShowHelp(Me, strTheHelpFileDirectoryLastBitAndName, HelpNavigator.KeywordIndex, "Main Window")
    End Sub

    ''' <summary>
    ''' Form size at the last handled resize, used by Form1_Resize to compute the change.
    ''' </summary>
    Private FormWidthSave As Integer
    Private FormHeightSave As Integer
    ''' <summary>
    ''' False until Form1_Load records the starting size, which keeps earlier Resize events from
    ''' moving controls.
    ''' </summary>
    Private FormWidthHeightInitialized As Boolean = False
End Class

' Manages user levels and the modules each level may open, using two trees. The left tree lists
' levels from SSNIVL, with the users of each level from SSUSRS nested beneath. Dragging a user
' onto a level moves that user, and right-click menus create or delete levels. Selecting a level
' shows the right tree of FullMod modules, whose icons are repainted from stored permissions and
' whose menus grant or deny access. Each change fills ResulAudi, NivelOrigen and NivelDestino and
' then calls RegistroAudi, and handlers recover codes from node text by splitting on spaces, so
' the text layouts built by the loaders must stay in step with them.
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports System.Data.SqlClient
Imports System.ComponentModel
Public Class Form19
    Private ModuloAct As String

    Public ValImput As String
    ''' <summary>
    ''' Shared by both loaders as the filtered view over child rows; after the form loads it holds
    ''' the module view, because CargarTreeV2 runs second.
    ''' </summary>
    Private oVista As DataView
    ''' <summary>
    ''' True from a left press in the left tree until the mouse is released; DragOver and DragDrop
    ''' ignore the drag while it is False.
    ''' </summary>
    Private DragDropTreeView As Boolean
    ''' <summary>
    ''' Node pressed last in the left tree; DragDrop moves this live node, not the clone carried in
    ''' the drag data.
    ''' </summary>
    Private NodoOrigen As TreeNode
    Private ResulAudi As String
    Private TipoReg As String
    Private User As String
    ''' <summary>
    ''' Level names passed to the audit log as the destination and origin of a change.
    ''' </summary>
    Private NivelDestino As String
    Private NivelOrigen As String
    ''' <summary>
    ''' CodMod and Autorizado are shared values set before ActualizarFullPerMod runs; the module
    ''' tree stays hidden until a level node is selected.
    ''' </summary>
    Private Sub Form19_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load


        CodMod = "18"
        Autorizado = "2"
        ActualizarFullPerMod()

        TreeView2.Visible = False

        CargarTreeV1()
        CargarTreeV2()
    End Sub
    Public Sub CargarTreeV1()
        TreeView1.ImageList = ImageList1

        Dim Nodo As TreeNode
        Dim oConex As New SqlConnection
        oConex.ConnectionString = My.Settings.ConxSQL
        Dim oAdapter As New SqlDataAdapter("SELECT * FROM SSNIVL ORDER BY CodNivl ASC", oConex)
        ' The level code is one character at position 193 of SData2 followed by one at position 77
        ' of SData1, cast to int; for example '0' and '7' give "07", which becomes 7, and the same
        ' expression orders the rows.
        Dim oAdapter1 As New SqlDataAdapter("SELECT CodUsua,Descrip,
                                            CONVERT(INT,CONCAT(SUBSTRING(SData2,193,1),SUBSTRING(SData1,77,1))) CodNivl 
                                            FROM SSUSRS ORDER BY 
                                            CONVERT(INT,CONCAT(SUBSTRING(SData2,193,1),SUBSTRING(SData1,77,1))) ASC", oConex)

        Dim oDs As New DataSet
        Dim oRow As DataRow

        ' Both tables are filled on one opened connection, under the table names Descrip (levels)
        ' and CodUsua (users).
        oConex.Open()
        oAdapter.Fill(oDs, "Descrip")
        oAdapter1.Fill(oDs, "CodUsua")
        oConex.Close()
        Dim oTabl As DataTable
        Dim oTabl1 As DataTable
        oTabl1 = oDs.Tables("CodUsua")
        oTabl = oDs.Tables("Descrip")
        oVista = oTabl1.DefaultView

        TreeView1.BeginUpdate() 'Anula refrescamiento mientras se carga el TreeView
        TreeView1.Nodes.Add("Grupo de Niveles")
        TreeView1.Font = New Drawing.Font("Calibri", 11, FontStyle.Bold)

        For Each oRow In oTabl.Rows
            ' Level text is code, space, description, e.g. "3 Ventas"; handlers split it on
            ' spaces, so sDiv(0) is the code and sDiv(1) only the first word of the description.
            Nodo = TreeView1.Nodes(0).Nodes.Add(Trim(oRow.Item("CodNivl")) & " " & Trim(oRow.Item("Descrip")))
            ' The filter compares CodNivl numerically, narrowing the shared view to the users of
            ' this level.
            oVista.RowFilter = "CodNivl = " & oRow.Item("CodNivl")

            Nodo.NodeFont = New Drawing.Font("Calibri", 11, FontStyle.Bold)
            Nodo.ImageIndex = 1
            For i = 0 To oVista.Count - 1
                ' User text is code, " - ", name, so splitting on spaces leaves the user code in
                ' element 0, e.g. "U01 - Caja" gives "U01".
                Nodo.Nodes.Add(Trim(oVista.Item(i).Row.Item("CodUsua")) & " - " & Trim(oVista.Item(i).Row.Item("Descrip")))
                ' Index i addresses the node just added, because each level node starts with no
                ' children.
                Nodo.Nodes(i).NodeFont = New Drawing.Font("Calibri", 9, FontStyle.Regular)
                Nodo.Nodes(i).ImageIndex = 2


            Next
            Nodo.ExpandAll()
        Next


        TreeView1.EndUpdate() 'Reanuda los refrescos

        TreeView1.AllowDrop = True

        For Each Nodo In TreeView1.Nodes
            TreeView1.ExpandAll()

        Next


    End Sub

    ''' <summary>
    ''' Builds the module tree: parent modules (CodPadre 0) as bold nodes, each holding the modules
    ''' whose CodPadre equals its CodMod, minus those hidden for the current country.
    ''' </summary>
    Public Sub CargarTreeV2()
        TreeView2.ImageList = ImageList1
        TreeView2.ShowNodeToolTips = True
        Dim Nodo As TreeNode

        Dim oConex As New SqlConnection
        oConex.ConnectionString = My.Settings.ConxSQL
        Dim oAdapter As New SqlDataAdapter("SELECT * FROM FullMod WHERE CodPadre = 0 ORDER BY CodMod", oConex)
        Dim oAdapter1 As New SqlDataAdapter("SELECT * FROM FullMod WHERE CodPadre <> 0 ORDER BY CodMod", oConex)
        Dim oDs As New DataSet
        Dim oDs1 As New DataSet
        Dim oRow As DataRow

        oConex.Open()


        ' Parents go into oDs1 and children into oDs, each under the table name Descrip.
        oAdapter.Fill(oDs1, "Descrip")
        oAdapter1.Fill(oDs, "Descrip")

        oConex.Close()

        Dim oTabl As DataTable
        Dim oTabl1 As DataTable

        oTabl1 = oDs1.Tables("Descrip")

        oTabl = oDs.Tables("Descrip")

        oVista = oTabl.DefaultView
        Dim descrip As String

        TreeView2.BeginUpdate() 'Anula refrescamiento mientras se carga el TreeView
        TreeView2.Nodes.Add("Grupo de Modulos")
        TreeView2.Font = New Drawing.Font("Calibri", 11, FontStyle.Bold)

        For Each oRow In oTabl1.Rows
            Nodo = TreeView2.Nodes(0).Nodes.Add(Trim(oRow.Item("Descrip")))

            Nodo.NodeFont = New Drawing.Font("Calibri", 11, FontStyle.Bold)
            Nodo.ImageIndex = 3
            ' Narrows the shared child view to the modules of this parent.
            oVista.RowFilter = "CodPadre = " & oRow.Item("CodMod")

            For i = 0 To oVista.Count - 1
                descrip = Trim(oVista.Item(i).Row.Item("Descrip"))
                ' Children are dropped by description text: Venezuela hides 606, 607, 608,
                ' Cantidad NFC Emitidos and Consultar RNC; República Dominicana hides IVA and
                ' ISLR; any other country hides 606, 607, IVA and ISLR.
                If PaisAct = "Venezuela" Then
                    If Not (descrip = "606" Or descrip = "607" Or descrip = "608" Or descrip = "Cantidad NFC Emitidos" Or descrip = "Consultar RNC") Then
                        Nodo.Nodes.Add(descrip)
                        ' Count - 1 addresses the node just added, since skipped rows mean i no
                        ' longer matches the child position.
                        Nodo.Nodes(Nodo.Nodes.Count - 1).NodeFont = New Drawing.Font("Calibri", 9, FontStyle.Regular)
                        Nodo.Nodes(Nodo.Nodes.Count - 1).ImageIndex = 4

                    End If
                ElseIf PaisAct = "República Dominicana" Then
                    If Not (descrip = "IVA" Or descrip = "ISLR") Then
                        Nodo.Nodes.Add(descrip)
                    End If
                Else
                    If Not (descrip = "606" Or descrip = "607" Or descrip = "IVA" Or descrip = "ISLR") Then
                        Nodo.Nodes.Add(descrip)
                    End If
                End If


            Next
        Next


        TreeView2.EndUpdate() 'Reanuda los refrescos

        TreeView2.AllowDrop = True

        For Each Nodo In TreeView2.Nodes
            TreeView2.ExpandAll()

        Next


    End Sub

    ''' <summary>
    ''' A left press records the pressed node as the drag source and starts a copy drag carrying a
    ''' clone; a press on empty space leaves both the selection and NodoOrigen as Nothing.
    ''' </summary>
    Private Sub TreeView_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseDown
        Dim NodoDestino As TreeNode
        If MouseButtons.ToString() = "Left" Then
            DragDropTreeView = True
            Dim Arbol As TreeView = CType(sender, TreeView)
            NodoDestino = Arbol.GetNodeAt(e.X, e.Y)
            Arbol.SelectedNode = NodoDestino
            NodoOrigen = NodoDestino

            If Not NodoDestino Is Nothing Then

                ' DoDragDrop does not return until the drop or cancel, so DragOver and DragDrop
                ' run while this call is still open.
                Arbol.DoDragDrop(NodoDestino.Clone(), DragDropEffects.Copy)
            Else
                Arbol.SelectedNode = NodoDestino
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a user node (level 2) dropped on a level node (level 1) gets past the first check,
    ''' because the source must sit deeper than the target and the target must not be the root; for
    ''' example, dropping "U01 - Caja" on "3 Ventas" moves U01 to level 3.
    ''' </summary>
    Private Sub TreeView_DragDrop(sender As Object, e As DragEventArgs) Handles TreeView1.DragDrop
        Dim Resp As String
        Dim Tam As Integer = 1
        Dim ArbolDrop As TreeView = CType(sender, TreeView)
        Dim NodoDrop As TreeNode = ArbolDrop.GetNodeAt(ArbolDrop.PointToClient(New Point(e.X, e.Y)))
        If NodoOrigen Is Nothing OrElse NodoDrop Is Nothing OrElse Not (NodoOrigen.Level > NodoDrop.Level And NodoDrop.Level > 0) Then Exit Sub
        ' The move goes ahead only when RespPreguntaOtros returns "Si"; "No" with Autorizado "0"
        ' and any other result each show a different refusal, and Autorizado is set back to "2" in
        ' the first two cases.
        Resp = RespPreguntaOtros(Tam)
        If Resp = "Si" Then
            Autorizado = "2"
            If DragDropTreeView AndAlso e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
                Dim Arbol As TreeView = CType(sender, TreeView)
                Dim PuntoControl As Point = Arbol.PointToClient(New Point(e.X, e.Y))
                Dim NodoDestino As TreeNode = Arbol.GetNodeAt(PuntoControl)

                If NodoDestino.FullPath <> NodoOrigen.FullPath Then
                    If Not NodoOrigen.Level = NodoDestino.Level And NodoOrigen.Level > NodoDestino.Level And NodoDestino.Level > 0 Then


                        Dim sDiv() As String = Split(NodoDestino.Text, " ")
                        Dim sDiv1() As String = Split(NodoOrigen.Text, " ")

                        ' The user's current level name is read before the update, so the audit
                        ' entry records the level being left.
                        Dim oTabl As DataTable = MostrarUsuarios(sDiv1(0), "")
                        Dim NivUsu As String = oTabl.Rows(0)("CodNivl").ToString
                        NivelOrigen = oTabl.Rows(0)("DesNivl").ToString
                        NivelDestino = sDiv(1)
                        ' The stored level changes first, then the audit entry is written, and
                        ' only then are the tree nodes moved.
                        ModificarNivelUser(sDiv1(0), sDiv(0))
                        TipoReg = "CambioNivel"
                        ResulAudi = "Camb Nivel " & sDiv1(0) & " de " & NivelOrigen & " a " & NivelDestino
                        RegistroAudi()

                        ' Adding a clone under the target and removing the original moves the user
                        ' node within the tree.
                        NodoDestino.Nodes.Add(NodoOrigen.Clone())
                        NodoDestino.Expand()
                        NodoOrigen.Remove()
                    End If

                End If
            End If
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", vbCritical)

        Else
            MsgBox("No tiene permiso para cambiar Niveles", vbCritical)
        End If

    End Sub

    ''' <summary>
    ''' Shows the copy cursor only while the pointer is over a node and the data holds a TreeNode,
    ''' selecting that node as feedback; level rules are checked only at the drop.
    ''' </summary>
    Private Sub TreeView_DragOver(sender As Object, e As DragEventArgs) Handles TreeView1.DragOver
        If DragDropTreeView Then

            TreeView1.BeginUpdate() 'Anula refrescamiento mientras se carga el TreeView
            Dim Arbol As TreeView = CType(sender, TreeView)
            e.Effect = DragDropEffects.None
            If e.Data.GetData(GetType(TreeNode)) IsNot Nothing Then
                Dim PuntoControl As New Point(e.X, e.Y)
                PuntoControl = Arbol.PointToClient(PuntoControl)
                Dim NodoDestino As TreeNode = Arbol.GetNodeAt(PuntoControl)
                If Not NodoDestino Is Nothing Then
                    e.Effect = DragDropEffects.Copy
                    Arbol.SelectedNode = NodoDestino
                End If
            End If
            TreeView1.EndUpdate() 'Reanuda los refrescos

        End If
    End Sub

    Private Sub TreeView1_MouseUp(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseUp
        DragDropTreeView = False
    End Sub


    ''' <summary>
    ''' Selecting a level node shows the module tree and repaints its icons for that level; the root
    ''' or a user node hides it and resets the label.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim Nivel As Integer = TreeView1.SelectedNode.Level
        If Nivel = 1 Then
            TreeView2.Visible = True
            Label2.Text = "Grupo  " & TreeView1.SelectedNode.Text
            ActualizarNodos(TreeView2)
        ElseIf Not Nivel = 1 Then
            TreeView2.Visible = False
            Label2.Text = "Grupo de Nivel"

        End If

    End Sub
    ''' <summary>
    ''' A right click installs a new context menu chosen by the level of the node selected before
    ''' e.Node becomes the selection: create on the root, delete on a level, none on a user.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick

        If Not IsNothing(TreeView1.SelectedNode) Then
            Dim Nivel As Integer = TreeView1.SelectedNode.Level
            TreeView1.SelectedNode = e.Node
            If e.Button.ToString = "Right" Then
                If Nivel = 0 Then

                    Dim Menu As New ContextMenuStrip
                    Dim CrearNiveles As New ToolStripMenuItem
                    CrearNiveles.Text = "Crear nuevo nivel"
                    Menu.Items.Add(CrearNiveles)
                    CrearNiveles.Image = ImageList1.Images(7)
                    AddHandler CrearNiveles.Click, AddressOf Crear_Click
                    TreeView1.ContextMenuStrip = Menu
                ElseIf Nivel = 1 Then
                    Dim Menu As New ContextMenuStrip
                    Dim EliminarNiveles As New ToolStripMenuItem
                    EliminarNiveles.Text = "Borrar nivel"
                    Menu.Items.Add(EliminarNiveles)
                    EliminarNiveles.Image = ImageList1.Images(5)
                    AddHandler EliminarNiveles.Click, AddressOf Eliminar_Click
                    TreeView1.ContextMenuStrip = Menu
                ElseIf Nivel = 2 Then
                    TreeView1.ContextMenuStrip = Nothing
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Each accepted name is inserted and audited, with NivelDestino set to the new name for the
    ''' log.
    ''' </summary>
    Private Sub Crear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsNothing(TreeView1.SelectedNode) Then
            Dim Nivel As Integer

            ' Prompts again while the name is longer than 20 characters or contains a space; Nivel
            ' here counts spaces, e.g. "Caja Chica" splits into two parts, giving 1.
            Do
                ValImput = InputBox("Nombre del nuevo nivel")

                If Len(ValImput) > 20 Then MsgBox("Permitido 20 caracteres maximo!")
                Dim sDiv() As String = Split(ValImput, " ")
                Nivel = sDiv.Count - 1
                If Nivel > 0 Then MsgBox("No Permite Espacios!")

            Loop While Len(ValImput) > 20 Or Nivel > 0
            ' An empty answer, as InputBox returns on Cancel, passes the loop check and inserts
            ' nothing.
            If Not ValImput = "" Then
                InsertarNiveles(ValImput)
                TipoReg = "NuevoNivel"
                ResulAudi = "Nivel  " & ValImput & "  Creado "
                NivelDestino = ValImput
                RegistroAudi()

            End If
        Else
            MsgBox("Selecione un Nivel", vbExclamation)
        End If


    End Sub
    ''' <summary>
    ''' The level code is taken from the text before the first space and removed from the levels
    ''' table and three related tables, in that order, before the audit entry.
    ''' </summary>
    Private Sub Eliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not IsNothing(TreeView1.SelectedNode) Then
            Dim sDiv() As String = Split(TreeView1.SelectedNode.Text, " ")
            CodNivel = sDiv(0)
            ' Deletion needs a level node other than "1 Super Usuario".
            If TreeView1.SelectedNode.Level = 1 And Not TreeView1.SelectedNode.Text = "1 Super Usuario" Then
                ' GetNodeCount(True) counts all descendants, so any user under the level blocks
                ' deletion.
                If TreeView1.SelectedNode.GetNodeCount(True) = 0 Then
                    BorrarNiveles(CodNivel)
                    BorrarNivelesMod(CodNivel)
                    BorrarNivelPreMod(CodNivel)
                    BorrarNivelClavMod(CodNivel)
                    TipoReg = "BorrarNivel"
                    ResulAudi = "Nivel  " & sDiv(1) & "  Borrado "
                    NivelDestino = sDiv(1)
                    RegistroAudi()
                Else
                    MsgBox("No se puede eliminar un nivel con integrantes", vbExclamation)
                End If

            ElseIf TreeView1.SelectedNode.Level = 0 Then
                MsgBox("Nivel seleccionado restringido.", vbExclamation)
            ElseIf TreeView1.SelectedNode.Level = 2 Then
                MsgBox("No puede eliminar a un usuario.", vbExclamation)
            ElseIf TreeView1.SelectedNode.Text = "1 Super Usuario" Then
                MsgBox("No puede eliminar a este nivel.", vbExclamation)
            End If

        Else
            MsgBox("Selecione un Nivel", vbExclamation)
        End If


    End Sub


    ''' <summary>
    ''' Right-clicking a module or submodule offers grant and deny items; right-clicking the root
    ''' clears the menu.
    ''' </summary>
    Private Sub TreeView2_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView2.NodeMouseClick

        If Not IsNothing(TreeView2.SelectedNode) Then
            Dim Nivel As Integer = e.Node.Level
            TreeView2.SelectedNode = e.Node
            If e.Button.ToString = "Right" Then
                If Nivel = 1 Or Nivel = 2 Then

                    Dim Menu As New ContextMenuStrip
                    Dim Permitir As New ToolStripMenuItem
                    Dim No_Permitir As New ToolStripMenuItem
                    Permitir.Text = "Permite Acceso"
                    No_Permitir.Text = "No Permite Acceso"
                    Menu.Items.Add(Permitir)
                    Menu.Items.Add(No_Permitir)
                    Permitir.Image = ImageList1.Images(6)
                    No_Permitir.Image = ImageList1.Images(5)
                    AddHandler Permitir.Click, AddressOf Permite_Click
                    AddHandler No_Permitir.Click, AddressOf NoPermite_Click
                    TreeView2.ContextMenuStrip = Menu

                ElseIf Not Nivel = 1 Then
                    TreeView2.ContextMenuStrip = Nothing

                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' The module is found by its displayed text and the first matching row supplies CodMod, so two
    ''' modules with the same description resolve to the same code.
    ''' </summary>
    Private Sub Permite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsNothing(TreeView1.SelectedNode) Then
            Dim tTabla As DataTable = MostrarFullMod(TreeView2.SelectedNode.Text)
            Dim CodMod As String = tTabla.Rows(0)("CodMod").ToString
            Dim DescrrMod As String = tTabla.Rows(0)("Descrip").ToString
            Dim NomNivel As String = TreeView1.SelectedNode.Text
            Dim sDiv() As String = Split(NomNivel, " ")
            CodNivel = sDiv(0)
            Dim Nodito As TreeNode = TreeView2.SelectedNode
            ' Granted icons are 3 on a parent module and 4 on a child, the same indices VerNodos
            ' uses.
            If Nodito.Level = 1 Then
                Nodito.ImageIndex = 3
            Else
                Nodito.ImageIndex = 4
            End If

            ' Grants access for the selected level and writes one audit entry for the clicked
            ' module; the loop then grants each direct child without further entries.
            ModificarPerMod("1", CodNivel, CodMod)
            TipoReg = "Permite"
            ResulAudi = "Permite acceso al Nivel  " & NomNivel & " en el modulo " & DescrrMod
            RegistroAudi()
            For i = 0 To Nodito.Nodes.Count - 1
                Nodito.Nodes(i).ImageIndex = 4
                Dim tTabla2 As DataTable = MostrarFullMod(Nodito.Nodes(i).Text)
                Dim CodMod2 As String = tTabla2.Rows(0)("CodMod").ToString
                ModificarPerMod("1", CodNivel, CodMod2)
            Next


        Else
            MsgBox("Selecione un Nivel", vbExclamation)
        End If

    End Sub
    Private Sub NoPermite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsNothing(TreeView1.SelectedNode) Then
            Dim tTabla As DataTable = MostrarFullMod(TreeView2.SelectedNode.Text)
            Dim CodMod As String = tTabla.Rows(0)("CodMod").ToString
            Dim DescrrMod As String = tTabla.Rows(0)("Descrip").ToString
            Dim NomNivel As String = TreeView1.SelectedNode.Text
            Dim sDiv() As String = Split(NomNivel, " ")
            CodNivel = sDiv(0)
            Dim Nodito As TreeNode = TreeView2.SelectedNode
            ' Refuses to deny level code 1 access to modules 5 and 17; any other pair is denied
            ' with the same single audit entry and cascade to direct children as granting.
            If sDiv(0) = "1" And CodMod = "5" Then
                MsgBox("No se puede negar acceso a los administradores", vbInformation)
            ElseIf sDiv(0) = "1" And CodMod = "17" Then
                MsgBox("No se puede negar acceso a los administradores", vbInformation)
            Else
                Nodito.ImageIndex = 5
                ModificarPerMod("0", CodNivel, CodMod)
                TipoReg = "No Permite"
                ResulAudi = "No Permite acceso al Nivel  " & NomNivel & " en el modulo " & DescrrMod
                RegistroAudi()
                For i = 0 To Nodito.Nodes.Count - 1
                    Nodito.Nodes(i).ImageIndex = 5
                    Dim tTabla2 As DataTable = MostrarFullMod(Nodito.Nodes(i).Text)
                    Dim CodMod2 As String = tTabla2.Rows(0)("CodMod").ToString
                    ModificarPerMod("0", CodNivel, CodMod2)
                Next

            End If


        Else
            MsgBox("Selecione un Nivel", vbExclamation)
        End If

    End Sub
    ''' <summary>
    ''' Repaints a module subtree recursively from the stored permissions of the level selected in
    ''' the left tree. Resp 0 gives the denied icon 5, and Resp 1 gives 3 on a parent and 4 on a
    ''' child. The root keeps its icon but its children are still visited, and each other node needs
    ''' two lookups.
    ''' </summary>
    Private Sub VerNodos(Nodo As TreeNode)

        If Not IsNothing(TreeView1.SelectedNode) Then
            Dim sDiv() As String = Split(TreeView1.SelectedNode.Text, " ")
            If Not Nodo.Level = 0 Then
                Dim tTabla As DataTable = MostrarFullMod(Nodo.Text)
                Dim CodMod As String = tTabla.Rows(0)("CodMod").ToString
                Dim tTabla2 As DataTable = MostrarFullPerMod(sDiv(0), CodMod)
                Dim Respuesta As String
                Respuesta = tTabla2.Rows(0)("Resp").ToString
                If Respuesta = 0 Then
                    Nodo.ImageIndex = 5
                ElseIf Respuesta = 1 And Nodo.Level = 1 Then
                    Nodo.ImageIndex = 3
                ElseIf Respuesta = 1 And Nodo.Level = 2 Then
                    Nodo.ImageIndex = 4
                End If
            End If

            ' Recursion reaches every level of the module tree, not just the first two.
            For Each nodo2 As TreeNode In Nodo.Nodes
                VerNodos(nodo2)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Starts VerNodos at each root of the given tree, which here is the single "Grupo de Modulos"
    ''' node.
    ''' </summary>
    Private Sub ActualizarNodos(Vista As TreeView)

        For Each nodo As TreeNode In Vista.Nodes
            VerNodos(nodo)
        Next
    End Sub
    ''' <summary>
    ''' Closing plays a sound without waiting for it, closes Form22 and brings Form5 back.
    ''' </summary>
    Private Sub Form19_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Form22.Close()
        Form5.Show()
    End Sub
    ''' <summary>
    ''' Double-clicking a child module hands the selected level's code, the first word of its name
    ''' and the module text to Form20 through shared variables; Form20 is shown modally, and Close
    ''' runs after the dialog returns.
    ''' </summary>
    Private Sub TreeView2_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView2.NodeMouseDoubleClick
        If TreeView2.SelectedNode.Level = 2 Then
            Dim sDiv() As String = Split(TreeView1.SelectedNode.Text, " ")
            CodNivel = sDiv(0)
            DesNivel = sDiv(1)
            DesMod = TreeView2.SelectedNode.Text
            Form20.ShowDialog()
            Form20.Close()
        End If
    End Sub
    ''' <summary>
    ''' Nothing is logged when ResulAudi is empty. The date is sent as eight digits, year, month,
    ''' day. NivelOrigen is set only by a drag move and is cleared after each entry, so other
    ''' entry types pass Nothing.
    ''' </summary>
    Sub RegistroAudi()
        ' Entries from this form are filed under the module name Roles, with the message also
        ' placed in the shared Caso.
        Modulo = "Roles"
        Caso = ResulAudi
        If Not ResulAudi = "" Then
            InsertarRegAudi(Caso, NivelOrigen, NivelDestino, Format(Now, "yyyyMMdd"), Modulo)
        End If
        NivelOrigen = Nothing

    End Sub
End Class

Module VisualConfig

    ' --- PALETA DE COLORES ---
    Function GetPrimaryColor() As Color
        ' The palette functions build a new Color on every call from fixed RGB values, so callers
        ' can compare results by value but never share or change one stored instance.
        Return Color.FromArgb(0, 123, 255)
    End Function

    Function GetSuccessColor() As Color
        Return Color.FromArgb(40, 167, 69)
    End Function

    Function GetDangerColor() As Color
        Return Color.FromArgb(220, 53, 69)
    End Function

    Function GetSecondaryColor() As Color
        Return Color.FromArgb(108, 117, 125)
    End Function

    Function GetDarkColor() As Color
        Return Color.FromArgb(52, 58, 64)
    End Function

    Function GetLightColor() As Color
        Return Color.FromArgb(248, 249, 250)
    End Function

    ''' <summary>
    ''' The base colour is the primary colour, so changing GetPrimaryColor changes both.
    ''' </summary>
    Function GetBaseColor() As Color
        Return GetPrimaryColor()
    End Function

    ' --- FUNCIÓN PRINCIPAL DE ESTILO ---
    Public Sub AplicarEstiloGlobal(frm As Form, Optional nuevoTitulo As String = "")
        ' The form is configured before its controls, and both steps run inside one Try, so an
        ' exception stops styling wherever it happened, leaves the controls styled so far as they
        ' are, and shows a warning instead of propagating.
        Try
            ConfigurarFormulario(frm, nuevoTitulo)
            AplicarEstilosRecursivos(frm.Controls)
        Catch ex As Exception
            MessageBox.Show("Error aplicando estilo: " & ex.Message, "Error de Estilo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ConfigurarFormulario(frm As Form, titulo As String)
        Try
            ' The icon comes from the running executable; if extraction throws, the error is
            ' swallowed and the form keeps whatever icon it already had.
            frm.Icon = Icon.ExtractAssociatedIcon(System.Windows.Forms.Application.ExecutablePath)
        Catch
        End Try

        ' An omitted, empty or whitespace-only title leaves the form's existing Text unchanged.
        If Not String.IsNullOrWhiteSpace(titulo) Then frm.Text = titulo

        ' Only FrmMain gets the tinted background (240, 242, 247); every other form is set to
        ' white.
        If TypeOf frm Is FrmMain Then
            frm.BackColor = Color.FromArgb(240, 242, 247)
        Else
            frm.BackColor = Color.White
        End If
    End Sub

    ' --- RECURSIVIDAD ---
    Private Sub AplicarEstilosRecursivos(controles As Control.ControlCollection)
        For Each ctrl As Control In controles

            ' Select Case True runs only the first Case whose type test succeeds, so a control
            ' that matches several tests is styled only by the earliest one in this order.
            Select Case True
                Case TypeOf ctrl Is Button : EstilizarBoton(DirectCast(ctrl, Button))
                Case TypeOf ctrl Is TextBox : EstilizarTextBox(DirectCast(ctrl, TextBox))
                Case TypeOf ctrl Is LinkLabel : EstilizarLinkLabel(DirectCast(ctrl, LinkLabel))
                Case TypeOf ctrl Is Label : EstilizarLabel(DirectCast(ctrl, Label))
                Case TypeOf ctrl Is ListView : EstilizarListView(DirectCast(ctrl, ListView))
                Case TypeOf ctrl Is Panel : EstilizarPanel(DirectCast(ctrl, Panel))
                Case TypeOf ctrl Is ComboBox : EstilizarComboBox(DirectCast(ctrl, ComboBox))
                Case TypeOf ctrl Is TrackBar : EstilizarTrackBar(DirectCast(ctrl, TrackBar))
            End Select

            ' Children are walked whether or not the parent matched a Case, so controls inside
            ' panels, group boxes or other containers are reached at any nesting depth, each
            ' parent being styled before its children.
            If ctrl.HasChildren Then AplicarEstilosRecursivos(ctrl.Controls)
        Next
    End Sub

    Private Sub EstilizarBoton(btn As Button)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        ' Every button gets the flat, borderless, bold look first; the name switch below only sets
        ' colours on top of it.
        btn.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        btn.Cursor = Cursors.Hand

        ' Colours are chosen by the control's Name, so renaming a button in the designer moves it
        ' to a different colour role.
        Select Case btn.Name
            Case "BtnExport", "Button4"
                btn.BackColor = GetSuccessColor() : btn.ForeColor = Color.White
                btn.FlatAppearance.MouseOverBackColor = Color.FromArgb(34, 139, 58)
                btn.FlatAppearance.MouseDownBackColor = Color.FromArgb(33, 136, 56)
            Case "BtnMenu"
                btn.BackColor = GetDarkColor() : btn.ForeColor = Color.White
                btn.FlatAppearance.MouseOverBackColor = Color.FromArgb(73, 80, 87)
                btn.FlatAppearance.MouseDownBackColor = Color.FromArgb(33, 37, 41)
            Case "BtnOK", "activateButton", "Button1"
                btn.BackColor = GetPrimaryColor() : btn.ForeColor = Color.White
                btn.FlatAppearance.MouseOverBackColor = Color.FromArgb(0, 86, 179)
                btn.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 62, 128)
            Case "BtnCancel", "BtnClose"
                btn.BackColor = GetSecondaryColor() : btn.ForeColor = Color.White
                btn.FlatAppearance.MouseOverBackColor = Color.FromArgb(90, 98, 104)
                btn.FlatAppearance.MouseDownBackColor = Color.FromArgb(82, 88, 93)
            Case Else
                ' Unnamed buttons are recoloured only while their BackColor is still Color.Green
                ' or the default SystemColors.Control; any other colour set in the designer is
                ' kept.
                If btn.BackColor = Color.Green Or btn.BackColor = SystemColors.Control Then
                    btn.BackColor = GetPrimaryColor() : btn.ForeColor = Color.White
                    btn.FlatAppearance.MouseOverBackColor = Color.FromArgb(0, 86, 179)
                    btn.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 62, 128)
                End If
        End Select
    End Sub

    Private Sub EstilizarTextBox(txt As TextBox)
        txt.Font = New Font("Segoe UI", 9)
        txt.ForeColor = GetDarkColor()

        ' TxtSearch becomes borderless at 16 pt; other text boxes that have a border get
        ' FixedSingle, and text boxes that are already borderless stay that way.
        If txt.Name = "TxtSearch" Then
            txt.BorderStyle = BorderStyle.None
            txt.Font = New Font("Segoe UI", 16)
        ElseIf txt.BorderStyle <> BorderStyle.None Then
            txt.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub

    Private Sub EstilizarLabel(lbl As Label)
        lbl.Font = New Font("Segoe UI", 9)

        ' Every label first gets the plain 9 pt font, so each named case below only overrides the
        ' parts it sets.
        Select Case lbl.Name
            Case "LblCount"
                lbl.Font = New Font("Segoe UI", 9.75, FontStyle.Bold)
                lbl.ForeColor = GetPrimaryColor()
            Case "LblStatus"
                lbl.Font = New Font("Segoe UI", 9)
                lbl.ForeColor = Color.FromArgb(133, 100, 4)
            Case "LblPlaceHolder"
                lbl.Font = New Font("Segoe UI", 12, FontStyle.Italic)
                lbl.ForeColor = Color.Silver
            Case "Label1", "Label2"
                lbl.ForeColor = GetSecondaryColor()
            Case Else
                ' A label keeps a custom ForeColor; only one still at the default ControlText is
                ' darkened.
                If lbl.ForeColor = SystemColors.ControlText Then lbl.ForeColor = GetDarkColor()
        End Select
    End Sub

    Private Sub EstilizarLinkLabel(link As LinkLabel)
        link.Font = New Font("Segoe UI", 9)

        ' LinkLabel2 and LinkLabel1 share the danger colours, and only LinkLabel1 is also bold;
        ' all other links use the primary colours.
        If link.Name = "LinkLabel2" Then
            link.LinkColor = GetDangerColor()
            link.ActiveLinkColor = Color.FromArgb(200, 35, 51)
        ElseIf link.Name = "LinkLabel1" Then
            link.LinkColor = GetDangerColor()
            link.ActiveLinkColor = Color.FromArgb(200, 35, 51)
            link.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        Else
            link.LinkColor = GetPrimaryColor()
            link.ActiveLinkColor = Color.FromArgb(0, 86, 179)
        End If

        ' This runs after the branch, so a visited link always shows the same colour that branch
        ' chose, and clicking never changes its look.
        link.VisitedLinkColor = link.LinkColor
    End Sub

    Private Sub EstilizarListView(lv As ListView)
        lv.Font = New Font("Segoe UI", 9.75)
        lv.ForeColor = GetDarkColor()
        lv.BackColor = Color.White
        lv.BorderStyle = BorderStyle.None
        lv.FullRowSelect = True
        lv.GridLines = True
        ' Every ListView is forced into Details view with full-row selection and grid lines,
        ' whatever view the designer set.
        lv.View = View.Details
    End Sub

    Private Sub EstilizarPanel(pnl As Panel)
        Select Case pnl.Name
            ' Named panels get fixed colours, and Panel4 and PanelSearchBox also get a single
            ' border.
            Case "Panel6", "Panel2" : pnl.BackColor = GetLightColor()
            Case "Panel4" : pnl.BackColor = Color.FromArgb(255, 243, 205)
                pnl.BorderStyle = BorderStyle.FixedSingle
            Case "PanelSearchBox" : pnl.BackColor = Color.White
                pnl.BorderStyle = BorderStyle.FixedSingle
            Case "Panel1" : pnl.BackColor = Color.White
            ' An unnamed panel turns white only while its BackColor is still the default Control
            ' colour, so panels given a colour in the designer keep it.
            Case Else : If pnl.BackColor = SystemColors.Control Then pnl.BackColor = Color.White
        End Select
    End Sub

    Private Sub EstilizarComboBox(cmb As ComboBox)
        cmb.Font = New Font("Segoe UI", 9)
        cmb.ForeColor = GetDarkColor()
        cmb.BackColor = Color.White
    End Sub

    Private Sub EstilizarTrackBar(tb As TrackBar)
        tb.BackColor = Color.White
    End Sub

    Public Sub AplicarSombra(ctrl As Control)
        ' Only a Panel receives the 2-pixel padding; any other control passed in is left
        ' unchanged.
        If TypeOf ctrl Is Panel Then ctrl.Padding = New Padding(2)
    End Sub

End Module

''' <summary>
''' Checks, as xUnit facts, the effects expected from AplicarEstiloGlobal and AplicarSombra. Most
''' facts build controls and let Styled place them on a new form and style it. They then assert each
''' control inside Using, so the form and its children get disposed. Results depend on control
''' names, preset colours and borders, and nesting.
''' </summary>
Public Class VisualConfigTests

    ''' <summary>
    ''' Controls are added before styling so the call finds them, and the caller must dispose the
    ''' returned form.
    ''' </summary>
    Private Shared Function Styled(ParamArray controles As Control()) As Form
        Dim frm As New Form()
        frm.Controls.AddRange(controles)
        AplicarEstiloGlobal(frm)
        Return frm
    End Function

    <Fact>
    Public Sub MainWindowStartsTitledAndTinted()
        Using frm As New FrmMain()
            ' Show raises Load, where FrmMain styles itself. Colours are compared via ToArgb
            ' because Color equality also weighs whether a colour is named.
            frm.Show()
            Assert.Equal("GExtractor", frm.Text)
            Assert.Equal(Color.FromArgb(240, 242, 247).ToArgb(), frm.BackColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub FormTurnsWhiteKeepsTitleAndNestedControlsAreStyled()
        Dim txt As New TextBox With {.BorderStyle = BorderStyle.Fixed3D}
        Dim inner As New Panel()
        inner.Controls.Add(txt)
        Dim outer As New Panel()
        outer.Controls.Add(inner)
        Using frm As New Form With {.Text = "Keep"}
            frm.Controls.Add(outer)
            ' A whitespace-only title must keep "Keep", and the text box two panels deep must
            ' still be restyled.
            AplicarEstiloGlobal(frm, "   ")
            Assert.Equal(Color.White, frm.BackColor)
            Assert.Equal("Keep", frm.Text)
            Assert.Equal(BorderStyle.FixedSingle, txt.BorderStyle)
        End Using
    End Sub

    <Fact>
    Public Sub ButtonsAreColouredByName()
        ' Button4 and BtnClose are coloured by name. Unnamed buttons are coloured by their preset
        ' BackColor: green turns primary and orange stays.
        Dim export As New Button With {.Name = "Button4"}
        Dim closeButton As New Button With {.Name = "BtnClose"}
        Dim green As New Button With {.BackColor = Color.Green}
        Dim orange As New Button With {.BackColor = Color.Orange}
        Using Styled(export, closeButton, green, orange)
            Assert.Equal(GetSuccessColor(), export.BackColor)
            Assert.Equal(GetSecondaryColor(), closeButton.BackColor)
            Assert.Equal(GetPrimaryColor(), green.BackColor)
            Assert.Equal(Color.Orange, orange.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub TextBoxesLabelsAndLinksFollowTheirRules()
        ' TxtSearch loses its border and gets 16-point text, while other Fixed3D boxes become
        ' FixedSingle. Labels turn dark unless a ForeColor was already set.
        Dim search As New TextBox With {.Name = "TxtSearch"}
        Dim bordered As New TextBox With {.BorderStyle = BorderStyle.Fixed3D}
        Dim count As New Label With {.Name = "LblCount"}
        Dim plain As New Label()
        Dim custom As New Label With {.ForeColor = Color.Red}
        ' LinkLabel1 turns bold in the danger colour, and other links use primary for both normal
        ' and visited states.
        Dim danger As New LinkLabel With {.Name = "LinkLabel1"}
        Dim other As New LinkLabel()
        Using Styled(search, bordered, count, plain, custom, danger, other)
            Assert.Equal(BorderStyle.None, search.BorderStyle)
            Assert.Equal(16.0F, search.Font.Size)
            Assert.Equal(BorderStyle.FixedSingle, bordered.BorderStyle)
            Assert.True(count.Font.Bold)
            Assert.Equal(GetPrimaryColor(), count.ForeColor)
            Assert.Equal(GetDarkColor(), plain.ForeColor)
            Assert.Equal(Color.Red, custom.ForeColor)
            Assert.Equal(GetDangerColor(), danger.LinkColor)
            Assert.True(danger.Font.Bold)
            Assert.Equal(GetPrimaryColor(), other.LinkColor)
            Assert.Equal(other.LinkColor, other.VisitedLinkColor)
        End Using
    End Sub

    <Fact>
    Public Sub PanelsAndListViewsAreStyled()
        ' Panel4 gets a fixed tint and a single border, and a panel at SystemColors.Control turns
        ' white. List views switch to Details with full-row select and grid lines.
        Dim warning As New Panel With {.Name = "Panel4"}
        Dim unnamed As New Panel With {.BackColor = SystemColors.Control}
        Dim list As New ListView With {.View = View.LargeIcon}
        Using Styled(warning, unnamed, list)
            Assert.Equal(Color.FromArgb(255, 243, 205), warning.BackColor)
            Assert.Equal(BorderStyle.FixedSingle, warning.BorderStyle)
            Assert.Equal(Color.White, unnamed.BackColor)
            Assert.Equal(View.Details, list.View)
            Assert.True(list.FullRowSelect)
            Assert.True(list.GridLines)
        End Using
    End Sub

    <Fact>
    Public Sub ShadowPadsOnlyPanels()
        ' Only the panel's padding becomes 2, and the button keeps its 5.
        Dim pnl As New Panel()
        Dim btn As New Button With {.Padding = New Padding(5)}
        AplicarSombra(pnl)
        AplicarSombra(btn)
        Assert.Equal(New Padding(2), pnl.Padding)
        Assert.Equal(New Padding(5), btn.Padding)
    End Sub

End Class

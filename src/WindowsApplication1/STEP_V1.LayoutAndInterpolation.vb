Namespace WindowsApplication1
Partial Class STEP_V1
    Inherits System.Windows.Forms.Form

    ' All functions which redefine dimensions of objects in the GUI
    Private Sub Resolution_Alteration(ByVal Width As Integer, ByVal Fullheight As Integer, ByVal Banner As Integer, ByVal Tabheight As Integer)
        iWidth = Width 'Assign the width and height (less the height od the banner to the variables iwidth and iheight)
        ' The percent slots are measured against the area below the banner; the form itself gets
        ' the banner height back when it is sized below.
        iHeight = Fullheight - Banner
        Dim Fac As Integer 'Define variables for average character heights and widths
        Dim Fac2 As Single
        Dim Fix_First_Panel_X, Fix_First_Panel_Y, Fix_Constant_Panel_X As Integer 'December 2015
        Dim J As Integer
        For J = 1 To 100 'Redefine 100 predefined slots for horizontal and vertical positions. They are used as multiples to define coordinates eslewhere
            ' Slot J holds J percent of the client width (column 0) and height (column 1). With
            ' iWidth 1280, Dimensions(50, 0) is 640. Only slots 1 to 100 are set here.
            Dimensions(J, 0) = (J * iWidth) / 100 'These slots are multiples of 1% - as such they are multiplied with the dimensions of the client area to resize things proportionately to the screen
            Dimensions(J, 1) = (J * iHeight) / 100
        Next
        Fac2 = 9.75 'Find character height by creating a font of the default downloaded font type, using it on the textbox for its height to compare it with the system font
        Comfont = New Font(Me.Font.FontFamily, TB_1_1.Font.Size, GraphicsUnit.Point)
        ' Font.GetHeight returns the line spacing in pixels, and the Single is rounded into the
        ' Integer. TreeView1 uses it to leave one text line plus 2 percent above itself.
        Fac = Comfont.GetHeight
        DefDim(Me, iWidth, iHeight + Banner, 0, 0, 0)
        DefDim(Banner_Back, iWidth, Banner, 0, 0, 0) 'Assign dimensions and positions to GUI objects
        ' The logo height is the banner less the tab strip and 2 pixels, and the width keeps a
        ' 9.3:3.85 ratio. Banner 100 and Tabheight 20 give 78 pixels high by about 188 wide.
        DefDim(STEPLogo, (Banner - Tabheight - 2) * 9.3 / 3.85, Banner - Tabheight - 2, 0, 1, 0)
        ' Same height as the other logo, with the width kept at a 6.3:8.15 ratio. The x position
        ' is iWidth less that width, so the logo sits flush right.
        DefDim(TSLogo, (Banner - Tabheight - 2) * 6.3 / 8.15, Banner - Tabheight - 2, iWidth - ((Banner - Tabheight - 2) * 6.3 / 8.15), 1, 0)
        TabControl1.Size = New Size(iWidth, iHeight)
        '''''''''''''''''''''''Begin defining on Tabpage 1
        DefDim(TB_1_1, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(3, 1), 0)
        DefDim(TB_1_2, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(7, 1), 0)
        DefDim(TB_1_3, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(11, 1), 0)
        DefDim(TB_1_4, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(25, 1), 0)
        DefDim(TEnd_Period, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(29, 1), 0)
        DefDim(TEnd_Car, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(33, 1), 0)
        DefDim(Planning, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(37, 1), 0)
        DefDim(CAROWN, Dimensions(50, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(41, 1), 0)
        DefDim(Button5, Dimensions(10, 0), Dimensions(4, 1), Dimensions(55, 0), Dimensions(41, 1), 0)
        ' Define 2nd tab
        DefDim(TB_2_1, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(3, 1), 0)
        DefDim(TB_2_2, Dimensions(80, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(7, 1), 0)
        DefDim(TB_2_3, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(11, 1), 0)
        DefDim(Dataset1, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(15, 1), 0)
        DefDim(TB_2_4, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(19, 1), 0)
        DefDim(Dataset2, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(23, 1), 0)
        DefDim(Button1, Dimensions(10, 0), Dimensions(4, 1), Dimensions(50, 0), Dimensions(15, 1), 0)
        DefDim(Button4, Dimensions(10, 0), Dimensions(4, 1), Dimensions(50, 0), Dimensions(23, 1), 0)
        DefDim(Clear_Datasets, Dimensions(10, 0), Dimensions(4, 1), Dimensions(70, 0), Dimensions(19, 1), 0)

        ' Year_Selection_Panel and Interpolation_Panel share the same rectangle; the interpolation
        ' buttons switch which one is visible.
        DefDim(Year_Selection_Panel, Dimensions(100, 0), Dimensions(50, 1), Dimensions(0, 0), Dimensions(35, 1), 0)
        DefDim(TB_2_5, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(3, 1), 0)

        DefDim(TB_2_6, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(7, 1), 0)

        DefDim(TB_2_7, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(11, 1), 0)

        DefDim(TB_2_8, Dimensions(34, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(11, 1), 0)
        DefDim(TB_2_9, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(23, 1), 0)
        DefDim(TB_2_10, Dimensions(34, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(23, 1), 0)
        DefDim(ComboBox1, Dimensions(30, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(15, 1), 0)
        DefDim(ComboBox2, Dimensions(30, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(15, 1), 0)
        DefDim(ComboBox3, Dimensions(30, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(27, 1), 0)
        DefDim(ComboBox4, Dimensions(30, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(27, 1), 0)

        DefDim(Allow_Inter, Dimensions(10, 0), Dimensions(10, 1), Dimensions(75, 0), Dimensions(15, 1), 0)

        DefDim(Interpolation_Panel, Dimensions(100, 0), Dimensions(50, 1), Dimensions(0, 0), Dimensions(35, 1), 0)
        DefDim(TB_2_11, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(3, 1), 0)

        DefDim(TB_2_12, Dimensions(34, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(3, 1), 0)

        DefDim(TB_2_13, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(11, 1), 0)

        DefDim(TB_2_14, Dimensions(34, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(11, 1), 0)
        DefDim(TB_2_15, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(23, 1), 0)
        DefDim(TB_2_16, Dimensions(34, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(23, 1), 0)
        DefDim(TB_2_17, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(33, 1), 0)
        DefDim(TB_2_18, Dimensions(34, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(33, 1), 0)
        DefDim(TB_2_19, Dimensions(34, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(7, 1), 0)
        DefDim(Int_Year_1, Dimensions(30, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(15, 1), 0)
        DefDim(Int_Year_2, Dimensions(30, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(15, 1), 0)
        DefDim(Int_Year_1_L, Dimensions(30, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(27, 1), 0)
        DefDim(Int_Year_2_L, Dimensions(30, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(27, 1), 0)
        DefDim(Int_Year_1_U, Dimensions(30, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(39, 1), 0)
        DefDim(Int_Year_2_U, Dimensions(30, 0), Dimensions(4, 1), Dimensions(40, 0), Dimensions(39, 1), 0)
        DefDim(Dis_Inter, Dimensions(10, 0), Dimensions(10, 1), Dimensions(75, 0), Dimensions(15, 1), 0)
        Dim Height As Integer
        Dim LeftOffspace As Integer
        Height = Dimensions(100, 1)
        ' The images keep a width:height ratio of 402:491, so a full height of 700 pixels gives a
        ' width of 700 / 491 * 402, about 573. If that leaves no room beside the 200-pixel tree
        ' view, the width is clamped to iWidth - 200 and the height is recomputed.
        LeftOffspace = (Dimensions(100, 1) / 491) * 402
        If LeftOffspace > iWidth - 200 Then
            LeftOffspace = iWidth - 200
            Height = LeftOffspace / 402 * 491
        End If
        ' Centres the images in the space right of the 200-pixel tree view. With iWidth 1000 and
        ' width 573, x = 200 + 227 / 2 = 313.5, stored as 314 in the Integer.
        Fix_Constant_Panel_X = 200 + ((iWidth - 200 - LeftOffspace) / 2) 'Fixing the left x-coordinate of the selection images - those of the LA, Scotland, SDPA style
        DefDim(RadioButton5, Dimensions(10, 0), Dimensions(5, 1), Dimensions(5, 0), Dimensions(1, 1), 0)
        DefDim(RadioButton6, Dimensions(10, 0), Dimensions(5, 1), Dimensions(17, 0), Dimensions(1, 1), 0)
        DefDim(RadioButton7, Dimensions(10, 0), Dimensions(5, 1), Dimensions(29, 0), Dimensions(1, 1), 0)
        ' The top offset Fac + 2 percent is subtracted from the height as well, so the bottom
        ' stays at the client area's bottom.
        DefDim(TreeView1, 200, Dimensions(100, 1) - Fac - 2 * Dimensions(1, 1), Dimensions(0, 0), Fac + 2 * Dimensions(1, 1), 0)
        DefDim(LA_Image, LeftOffspace, Height, Fix_Constant_Panel_X, Dimensions(0, 1), 0)
        DefDim(Scotland_Image, LeftOffspace, Height, Fix_Constant_Panel_X, Dimensions(0, 1), 0)
        DefDim(SDPA_Image, LeftOffspace, Height, Fix_Constant_Panel_X, Dimensions(0, 1), 0)
        'The following dimensions are defined for the Calibration Tab
        DefDim(TB_6_1, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(3, 1), 0)
        DefDim(TB_6_2, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(11, 1), 0)
        DefDim(TB_6_3, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(30, 1), 0)
        DefDim(TB_6_4, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(37, 1), 0)
        DefDim(TB_6_5, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(51, 1), 0)
        DefDim(TB_6_6, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(65, 1), 0)
        DefDim(Savefile, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(18, 1), 0)
        DefDim(SaveParam_Loc, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(44, 1), 0)
        DefDim(Load_Param_Loc, Dimensions(40, 0), Dimensions(4, 1), Dimensions(6, 0), Dimensions(58, 1), 0)
        DefDim(Button3, Dimensions(10, 0), Dimensions(4, 1), Dimensions(50, 0), Dimensions(18, 1), 0)
        DefDim(Save_Params, Dimensions(10, 0), Dimensions(4, 1), Dimensions(50, 0), Dimensions(44, 1), 0)
        DefDim(Load_Param, Dimensions(10, 0), Dimensions(4, 1), Dimensions(50, 0), Dimensions(58, 1), 0)
        ' Button2 keeps its own size and is only moved.
        DefDim(Button2, Button2.Width, Button2.Height, Dimensions(6, 0), Dimensions(70, 1), 0)
        DefDim(Output_Selection, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(92, 1), 0)
        DefDim(Panel1, Dimensions(50, 0), Dimensions(70, 1), Dimensions(0, 0), Dimensions(0, 1), 0)
        DefDim(TB_4_1, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(4, 1), 0)
        DefDim(TB_4_3, Dimensions(20, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(25, 1), 0)
        DefDim(TB_4_4, Dimensions(10, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(50, 1), 0)
        DefDim(Panel4, Dimensions(33, 0), Dimensions(20, 1), Dimensions(17, 0), Dimensions(10, 1), 0)
        DefDim(AM, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(1, 1), 0)
        DefDim(IP, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(8, 1), 0)
        DefDim(PM, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(15, 1), 0)
        DefDim(Panel5, Dimensions(33, 0), Dimensions(35, 1), Dimensions(17, 0), Dimensions(38, 1), 0)
        DefDim(OFFPEAK, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(1, 1), 0)
        DefDim(SAT, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(8, 1), 0)
        DefDim(SUN, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(15, 1), 0)
        DefDim(AVGDAY, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(22, 1), 0)
        DefDim(AVGWEEK, Dimensions(38, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(29, 1), 0)
        DefDim(Panel3, Dimensions(50, 0), Dimensions(70, 1), Dimensions(50, 0), Dimensions(0, 1), 0)
        DefDim(TB_4_6, Dimensions(40, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(4, 1), 0)
        DefDim(Panel6, Dimensions(33, 0), Dimensions(69, 1), Dimensions(0, 0), Dimensions(10, 1), 0)

        DefDim(HBW, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(1, 1), 0)
        DefDim(HBE, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(8, 1), 0)
        DefDim(HBS, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(15, 1), 0)
        DefDim(HBSHOP, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(22, 1), 0)
        DefDim(HBPB, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(29, 1), 0)
        DefDim(HBREC, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(36, 1), 0)
        DefDim(HBHOL, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(43, 1), 0)
        DefDim(HBVISIT, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(50, 1), 0)
        DefDim(Panel9, Dimensions(50, 0), Dimensions(70, 1), Dimensions(50, 0), Dimensions(0, 1), 0)
        DefDim(TB_4_2, Dimensions(40, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(4, 1), 0)
        DefDim(Panel10, Dimensions(50, 0), Dimensions(69, 1), Dimensions(0, 0), Dimensions(10, 1), 0)
        DefDim(All_Purp, Dimensions(48, 0), Dimensions(5, 1), Dimensions(0, 0), Dimensions(1, 1), 0)

        DefDim(Panel2, Dimensions(80, 0), Dimensions(20, 1), Dimensions(0, 0), Dimensions(72, 1), 0)
        DefDim(TB_4_5, Dimensions(40, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(4, 1), 0)
        DefDim(Panel11, Dimensions(78, 0), Dimensions(28, 1), Dimensions(6, 0), Dimensions(4, 1), 0)
        DefDim(WALK, Dimensions(15, 0), Dimensions(5, 1), Dimensions(6, 0), Dimensions(4, 1), 0)
        DefDim(CYCLE, Dimensions(15, 0), Dimensions(5, 1), Dimensions(24, 0), Dimensions(4, 1), 0)
        DefDim(ALLCAR, Dimensions(15, 0), Dimensions(5, 1), Dimensions(42, 0), Dimensions(4, 1), 0)
        DefDim(ALLPT, Dimensions(15, 0), Dimensions(5, 1), Dimensions(60, 0), Dimensions(4, 1), 0)
        DefDim(TreeView2, 200, Dimensions(100, 1), Dimensions(0, 0), Dimensions(0, 1), 0)
        ' Fills the width right of the 200-pixel TreeView2.
        DefDim(RichTextBox101, iWidth - 200, Dimensions(100, 1), 200, Dimensions(0, 1), 0)
    End Sub
    Private Sub TabControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseMove
        Dim grfx As Graphics = Me.CreateGraphics
        Rect1 = TabControl1.GetTabRect(1)
        Dim Tab As Integer
        Tab = TestTab(New Point(e.X, e.Y))
        If Tab >= 0 Then 'within scope of the Tab Controls on GUI
            grfx.FillRectangle(Brushes.Red, Rect1)
        End If
        grfx.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the TabIndex of the tab page whose header contains pt, or -1 when pt is over no
    ''' header. The caller paints only for 0 or more.
    ''' </summary>
    Private Function TestTab(ByVal pt As Point) As Integer
        Dim z As Integer
        z = -1 'Making the index negative - so that when the tabs are out of focus - i.e. the mouse is not in its scope - i makes it negative fro get tab rectangle to be false.
        Dim tp As TabPage
        For Each tp In TabControl1.TabPages
            If TabControl1.GetTabRect(tp.TabIndex).Contains(pt.X, pt.Y) Then 'if true the tab is painted by GetTabRect
                z = tp.TabIndex
            End If
        Next
        Return z
    End Function
    Private Sub TabControl1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.MouseLeave

    End Sub
    ''' <summary>
    ''' Raised only when the TabControl's DrawMode is owner-drawn. Each tab header is filled dark
    ''' blue with white centred text. The strip after the last tab is then filled with the same
    ''' colour, so the whole header row matches.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        'When the graphics are not shared frame by frame - i.e. the tab pages have changed, the borders are
        Dim g As Graphics = e.Graphics
        Dim foreBrush As Brush
        Dim backBrush As Brush
        Dim p As TabPage = TabControl1.TabPages(e.Index)

        ' The text rectangle is moved down 2 pixels and shortened by 2, so the caption sits lower
        ' in the header.
        Dim tbrect1 As RectangleF = New RectangleF(e.Bounds.X, (e.Bounds.Y + 2), (e.Bounds.Width + 2), (e.Bounds.Height - 2))  'Height can be adjusted in between the first bracket too
        Dim tabctrl2 As TabControl = sender
        Dim r2 As Rectangle = tabctrl2.Bounds
        ' getting the correct values of index and width for the selected index to find out where to place the page which is not filled in tabcontrol
        Dim rtngoffset As Rectangle = tabctrl2.GetTabRect(0)
        Dim rtnxcoor1 As Integer = rtngoffset.X
        Dim rtnycoor1 As Integer = rtngoffset.Y
        Dim ry As Integer = 0 ' To retain all the strips left of the selected one - index of selected tab
        Dim rtnh As Integer = rtngoffset.Height

        Dim ill As Integer ' For looping 
        Dim rtnf As Integer ' width of tabs left of the selected one 
        Dim rpg As TabPage ' A variable needed for this loop

        'GetTabRect(i).Width returns the width of the corresponding tab
        For Each rpg In tabctrl2.TabPages
            'Add up the width of all the tabs left of the selected one so that we can identify the plave where the page is going to be printed

            ry = ry + tabctrl2.GetTabRect(tabctrl2.TabPages.IndexOf(p)).Width

        Next
        'Depending on the style this might have to be adjusted to match with tabcontrol's
        Dim trec1 As RectangleF = New RectangleF(TabControl1.Left, TabControl1.Top, TabControl1.Width, TabControl1.Height)
        Dim strf1 As StringFormat = New StringFormat()
        strf1.Alignment = StringAlignment.Center ' depending on length of the tabs alignment may have to be changed
        'Alingment of headers as they change width and have to be aligned according to string format even if they are centred
        Dim s As String = p.Text 'String to hold the headers of the pages
        backBrush = New SolidBrush(Color.FromArgb(33, 33, 146)) ' This part is important....All the rectangles in TabControl getting coloured
        g.FillRectangle(backBrush, e.Bounds) ' Filling all rectangles with a particular colour as we are going to put the headers and text in a particular following loop
        foreBrush = New SolidBrush(Color.White) ' These brushes are meant for interior of the texts and can be changed accordingly..when I write in the tab headers and text.
        g.DrawString(s, TabControl1.Font, foreBrush, tbrect1, strf1)
        foreBrush.Dispose()
        strf1.Dispose()
        Dim tbrec3 As Rectangle
        tbrec3 = TabControl1.GetTabRect(TabControl1.TabPages.Count - 1)
        Dim dimm As RectangleF
        ' Starts 5 pixels above the last tab and is 5 pixels taller, so the fill also covers the
        ' band above the tab row.
        dimm = New RectangleF(tbrec3.X + tbrec3.Width, tbrec3.Y - 5, TabControl1.Width - (tbrec3.X + tbrec3.Width), tbrec3.Height + 5) ' filling area after the last rectangle has been drawn from the end of the Tab
        backBrush.Dispose()
        backBrush = New SolidBrush(Color.FromArgb(33, 33, 146)) 'SystemBrushes.AppWorkspace
        e.Graphics.FillRectangle(backBrush, dimm)
        backBrush.Dispose()
    End Sub
    Private Sub RichTextBox101_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox101.MouseUp
        ' Used to reset selection in the text box so that the images are not highlighted. 
        If RichTextBox101.SelectionType = RichTextBoxSelectionTypes.Object Then
            ' A click that selects an embedded image is undone by collapsing the selection to zero
            ' length, so the image is not shown highlighted.
            RichTextBox101.SelectionLength = 0
            RichTextBox101.Focus()
        End If
    End Sub
    Sub Date_Display_Update()
        ' Visual Basic omits the time when converting a midnight Date to String, so only the short
        ' date in the current culture shows.
        Date_Display.Text = DateTime.Now.Date
    End Sub
    Sub Allow_Interpolation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Allow_Inter.Click 'SECOND BUTTON ON INTERACTIN WIDTH 
        Dim i, j As Integer
        ' Items are appended to the lists; they are emptied only by Dis_Inter or Clear_Datasets.
        For i = 0 To First_Scen - 1 'Listing the scenario names in the comboboxes
            Int_Year_1_L.Items.Add(scenario(i, 0))
            Int_Year_1_U.Items.Add(scenario(i, 0))
            Int_Year_2_L.Items.Add(scenario(i, 0))
            Int_Year_2_U.Items.Add(scenario(i, 0))
        Next
        ' The range is inclusive. After Clear_Datasets, Min_Year is 99999 and Max_Year is 0, so no
        ' years are listed while those reset values stand.
        For j = Min_Year To Max_Year 'list the years in the comboxes
            Int_Year_1.Items.Add(j)
            Int_Year_2.Items.Add(j)
        Next
        Year_Selection_Panel.Visible = False
        Interpolation_Panel.Visible = True
        Dis_Inter.Enabled = True
        ' Interpolate, the visible panel and the enabled state of ComboBox1 to ComboBox4 change
        ' together, and Dis_Inter sets each of them back.
        Interpolate = True
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        ComboBox3.Enabled = False
        ComboBox4.Enabled = False
    End Sub

    Sub Dis_Interpolation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dis_Inter.Click 'SECOND BUTTON ON INTERACTIN WIDTH 
        Dim i, j As Integer
        Int_Year_1_L.Items.Clear()
        Int_Year_1_U.Items.Clear()
        Int_Year_2_L.Items.Clear()
        Int_Year_2_U.Items.Clear()
        Int_Year_1.Items.Clear()
        Int_Year_2.Items.Clear()
        Int_Year_1_L.Text = ""
        Int_Year_1_U.Text = ""
        Int_Year_2_L.Text = ""
        Int_Year_2_U.Text = ""
        Int_Year_1.Text = ""
        Int_Year_2.Text = ""
        Year_Selection_Panel.Visible = True
        Interpolation_Panel.Visible = False
        Interpolate = False
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ComboBox3.Enabled = True
        ComboBox4.Enabled = True
    End Sub
    Private Sub Int_Year_1_Textchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Int_Year_1.TextChanged
        Dim success As Boolean = True
        Try
            ' The assignment is the validity test. If it throws, the search is skipped and the
            ' lower and upper boxes keep their text.
            temp = Int_Year_1.Text
        Catch ex As Exception
            success = False
        End Try
        If success = True Then
            Dim MaxAS_Year, MinAS_Year As Integer
            Dim MinAS As String
            Dim MaxAS As String
            Dim imin1, imin2 As Integer
            Dim x, y, z, u As Integer
            MinAS_Year = 0
            ' Sentinels for a strictly-above and strictly-below search. The loop keeps the nearest
            ' scenario year above the chosen year and the nearest below it. With scenario years
            ' 2010, 2020 and 2030, choosing 2025 gives the 2020 scenario as lower and the 2030 one
            ' as upper. Choosing 2020 itself gives 2010 and 2030, since an equal year matches
            ' neither test.
            MaxAS_Year = 99999
            ' With no second dataset, Dataset 1's scenario rows (one per chunk, First_Scen) are
            ' searched; otherwise rows 0 to code2 - 1 are searched.
            If Dataset2.Text = "" Then
                imin2 = First_Scen - 1
            Else
                imin2 = code2 - 1
            End If
            For u = 0 To imin2
                ' Because the comparisons are strict, the first row found wins among scenarios
                ' that share a year.
                If scenario(u, 2) < MaxAS_Year And scenario(u, 2) > CDbl(Int_Year_1.Text) Then
                    MaxAS_Year = scenario(u, 2)
                    MaxAS = scenario(u, 0)
                End If
                If scenario(u, 2) > MinAS_Year And scenario(u, 2) < CDbl(Int_Year_1.Text) Then
                    MinAS_Year = scenario(u, 2)
                    MinAS = scenario(u, 0)
                End If
            Next
            ' If no scenario lies below (or above) the chosen year, MinAS (or MaxAS) stays Nothing
            ' and the box is emptied. Setting these texts raises the Int_Year_1_L and Int_Year_1_U
            ' TextChanged handlers, which look up the matching scenario years.
            Int_Year_1_L.Text = MinAS
            Int_Year_1_U.Text = MaxAS
        End If
    End Sub
    Private Sub Int_Year_2_Textchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Int_Year_2.TextChanged
        Dim success As Boolean = True
        Try
            temp = Int_Year_2.Text
        Catch ex As Exception
            success = False
        End Try
        If success = True Then
            Dim MaxAS_Year, MinAS_Year As Integer
            Dim MinAS As String
            Dim MaxAS As String
            Dim imin1, imin2, u As Integer
            MinAS_Year = 0
            ' Same nearest-below and nearest-above search as for Int_Year_1, filling Int_Year_2_L
            ' and Int_Year_2_U.
            MaxAS_Year = 99999
            If Dataset2.Text = "" Then
                imin2 = First_Scen - 1
            Else
                imin2 = code2 - 1
            End If
            For u = 0 To imin2
                If scenario(u, 2) < MaxAS_Year And scenario(u, 2) > CDbl(Int_Year_2.Text) Then
                    MaxAS_Year = scenario(u, 2)
                    MaxAS = scenario(u, 0)
                End If
                If scenario(u, 2) > MinAS_Year And scenario(u, 2) < CDbl(Int_Year_2.Text) Then
                    MinAS_Year = scenario(u, 2)
                    MinAS = scenario(u, 0)
                End If
            Next
            Int_Year_2_L.Text = MinAS
            Int_Year_2_U.Text = MaxAS
        End If
    End Sub
    Sub Int_Year_1_L_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Int_Year_1_L.TextChanged
        Dim i As Integer
        ' The bound is inclusive, covering rows 0 to countk + First_Scen. With no matching name
        ' the stored year keeps its previous value; with duplicate names the last match wins.
        For i = 0 To countk + First_Scen
            If scenario(i, 0) = Int_Year_1_L.Text Then
                Int_Year_1_L_Year = scenario(i, 2)
            End If
        Next
    End Sub
    Sub Int_Year_1_U_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Int_Year_1_U.TextChanged
        Dim i As Integer
        For i = 0 To countk + First_Scen
            If scenario(i, 0) = Int_Year_1_U.Text Then
                Int_Year_1_U_Year = scenario(i, 2)
            End If
        Next
    End Sub
    Sub Int_Year_2_L_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Int_Year_2_L.TextChanged
        Dim i As Integer
        For i = 0 To countk + First_Scen
            If scenario(i, 0) = Int_Year_2_L.Text Then
                Int_Year_2_L_Year = scenario(i, 2)
            End If
        Next
    End Sub
    Sub Int_Year_2_U_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Int_Year_2_U.TextChanged
        Dim i As Integer
        For i = 0 To countk + First_Scen
            If scenario(i, 0) = Int_Year_2_U.Text Then
                Int_Year_2_U_Year = scenario(i, 2)
            End If
        Next
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim openfileDialog1 As New OpenFileDialog()
        openfileDialog1.InitialDirectory = mypath & "\Planning Data"
        openfileDialog1.Filter = "Database files (*.mdb)|*.mdb"
        openfileDialog1.Title = "Select a File"
        If openfileDialog1.ShowDialog() <> _
        System.Windows.Forms.DialogResult.Cancel Then
            Dataset1.Text = openfileDialog1.FileName
        Else
            Dataset1.Text = ""
        End If
        openfileDialog1.Dispose()
        ' Datasets becomes 1 even when the dialog is cancelled and Dataset1 is emptied.
        Datasets = 1
    End Sub
    Private Sub Clear_Datasets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_Datasets.Click
        Dataset1.Text = ""
        Dataset2.Text = ""
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""
        ComboBox2.Items.Clear()
        ComboBox2.Text = ""
        ComboBox3.Items.Clear()
        ComboBox3.Text = ""
        ComboBox4.Items.Clear()
        ComboBox4.Text = ""
        Datasets = 0
        code = 0
        code1 = 0
        code2 = 0
        First_Scen = 0
        ' Dataset2, Button4 and Allow_Inter are disabled here, so the second dataset and
        ' interpolation are unavailable after a clear.
        Dataset2.Enabled = False
        Button4.Enabled = False
        Allow_Inter.Enabled = False
        Max_Year = 0
        ' Min_Year is set above Max_Year, so the year range is empty after a clear.
        Min_Year = 99999
        Int_Year_1.Items.Clear()
        Int_Year_1.Text = ""
        Int_Year_1_L.Items.Clear()
        Int_Year_1_L.Text = ""
        Int_Year_1_U.Items.Clear()
        Int_Year_1_U.Text = ""
        Int_Year_2.Items.Clear()
        Int_Year_2.Text = ""
        Int_Year_2_L.Items.Clear()
        Int_Year_2_L.Text = ""
        Int_Year_2_U.Items.Clear()
        Int_Year_2_U.Text = ""
    End Sub
End Class
End Namespace

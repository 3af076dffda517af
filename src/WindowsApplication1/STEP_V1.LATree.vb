Namespace WindowsApplication1
Partial Public Class STEP_V1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This handler is wired only to RadioButton5. It runs once when RadioButton5 turns on and
    ''' again when it turns off. The other radio buttons reach this code only by making RadioButton5
    ''' turn off. Every run rebuilds the whole tree, whichever picture ends up on screen.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton5.CheckedChanged

        ' The Scotland picture is hidden up front so that the first two branches leave it hidden
        ' without saying so. Only the fallback branch brings it back.
        Scotland_Image.Hide()

        ' RadioButton5 is tested before RadioButton7. If both ever report checked, the LA picture
        ' is the one shown.
        If RadioButton5.Checked = True Then
            ' Both map pictures are set explicitly in each of the first two branches. Switching
            ' between RadioButton5 and RadioButton7 therefore never leaves SDPA_Image and LA_Image
            ' showing together.
            SDPA_Image.Hide()
            ' The LA picture belongs to RadioButton5, and SDPA is hidden just before it so only
            ' one map is shown.
            LA_Image.Show()
        ElseIf RadioButton7.Checked = True Then
            ' This branch is taken only if RadioButton7.Checked is already True while
            ' RadioButton5's change event is running. If it is not yet True at that moment, the
            ' fallback branch runs instead.
            SDPA_Image.Show()
            ' Hiding LA_Image here covers the case where RadioButton5 has just turned off and
            ' RadioButton7 is on, so the LA picture shown by the branch above is taken down in the
            ' same run that brings SDPA up. Together with the Scotland_Image.Hide at the top, this
            ' branch always leaves exactly one of the three pictures visible.
            LA_Image.Hide()
        Else
            ' This is the fallback when neither RadioButton5 nor RadioButton7 is checked. Only the
            ' Scotland picture is set here. SDPA_Image and LA_Image keep whatever visibility they
            ' had before this run.
            Scotland_Image.Show()
        End If

        'this trippy little routine populates the treeview when a new LA is clicked
        TreeView1.Nodes.Clear()

        ' The tree is emptied before the root is made, so each run starts from nothing. Without
        ' the Clear, every radio change would add another "Scotland" root with a full copy of all
        ' areas under it. A full build is 1 root + 32 areas + 710 zones = 743 nodes. With zones
        ' filtered out it is 1 + 32 = 33 nodes.
        Dim node As TreeNode = New TreeNode("Scotland")
        ' One variable is kept per tree level and reused for every entry at that level. Each Add
        ' must be given a newly created TreeNode, because a TreeNode can sit under only one
        ' parent.
        Dim subNode As TreeNode
        ' Zone nodes are created and added one at a time. The order of the Add calls is the order
        ' the zones appear under their area.
        Dim subsubNode As TreeNode

        ' The root goes into the control before any area is built. Everything added below shows
        ' under it in the order of the Add calls.
        TreeView1.Nodes.Add(node)

        ' Areas are added in alphabetical order of their display text, with the four "City Of"
        ' entries sorted under C. The tree shows them in this order while its Sorted property is
        ' False. There are 32 areas in all. 30 of them carry a gated zone block, and Orkney
        ' Islands and Shetland Islands carry none.
        subNode = New TreeNode("Aberdeenshire")
        ' Each area node is added to the root before its zones are built. So an area is always
        ' present, even when the filter below adds nothing to it.
        node.Nodes.Add(subNode)
        ' VB gives Not a lower precedence than =, and Or a lower precedence than Not. So this test
        ' reads (User <> "Public") Or (Not Planning.Checked). Zones are left out only when User is
        ' exactly "Public" and Planning is checked at the same time. Any other user, or Planning
        ' unchecked, gets every zone. The same test guards thirty area blocks below, so a change
        ' to who sees zones has to be made in all thirty copies, or areas will disagree.
        If Not User = "Public" Or Planning.Checked = False Then

            ' Each zone label is its number, one space, then the place name. Within an area the
            ' zones run in ascending number order, and airport zones are placed last. Across all
            ' areas, every number from 1 to 706 is used exactly once, and 709 to 712 are used for
            ' four airport zones. Nothing here rejects a repeated number, so a new zone must take
            ' one that does not already appear in this list.
            subsubNode = New TreeNode("579 Ballater")
            ' subNode is the Aberdeenshire node, which is already attached under the root, so this
            ' zone appears in the live tree as soon as it is added. Nothing in this routine calls
            ' Expand. After every rebuild each area starts collapsed, and any node the user had
            ' opened or selected before the Clear is gone.
            subNode.Nodes.Add(subsubNode)

            ' Assigning a new node to subsubNode does not take 579 Ballater out of the tree,
            ' because the collection kept its own reference when that node was added. The variable
            ' only names the node being built next. After this step it refers to 580 Alford, and
            ' the earlier node can be reached only through subNode.Nodes.
            subsubNode = New TreeNode("580 Alford")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("581 Huntly")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("582 Aboyne")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("583 Portsoy")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("584 Insch")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("585 Banff")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("586 Torphinds")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("587 Turiff")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("588 Kenmay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("589 Banchory")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("590 Laurencekirk")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("591 Macduff")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("592 Oldmeldrum")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("593 Inverurie")
            subNode.Nodes.Add(subsubNode)

            ' 594 Westhill West and 598 Westhill East share a place name but sit four numbers
            ' apart, with 595 to 597 between them in this list. A third label containing Westhill,
            ' 691 Culloden/Westhill, is under Highland. A text search for Westhill therefore
            ' returns three zones from two areas.
            subsubNode = New TreeNode("594 Westhill West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("595 Kintore")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("596 Inverbervie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("597 Stonehaven")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("598 Westhill East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("599 Newtonhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("600 Rosehearty & New Pitsligo")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("601 Maud & Mintlaw")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("602 Newmacher")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("603 Portlethen")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("604 Ellon")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("605 Fraserburgh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("606 Cruden Bay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("607 Inverallochy & Crimond")
            subNode.Nodes.Add(subsubNode)

            ' 608 Peterhead is the last Aberdeenshire zone. The next number, 609, opens City Of
            ' Aberdeen, which is added three areas further down, after Angus and Argyll & Bute.
            ' Giving a new Aberdeenshire zone the number 609 would repeat 609 Peterculter &
            ' Miltimber.
            subsubNode = New TreeNode("608 Peterhead")
            subNode.Nodes.Add(subsubNode)
        End If

        'ANGUS
        subNode = New TreeNode("Angus")
        ' Angus holds zones 565 to 578, which is 14 nodes. Its numbers are lower than
        ' Aberdeenshire's even though it is listed after it. Areas follow name order, while zone
        ' numbers follow a separate sequence.
        node.Nodes.Add(subNode)

        ' When this test is false, Angus is added as an empty node. An empty node shows no expand
        ' box, the same as Orkney and Shetland.
        If Not User = "Public" Or Planning.Checked = False Then
            ' Angus starts at 565 because 546 to 564 already belong to City Of Dundee. It ends at
            ' 578 because 579 opens Aberdeenshire, the area added just before Angus. In number
            ' order the three areas run Dundee, Angus, Aberdeenshire, which is the reverse of the
            ' order in which they are added.
            subsubNode = New TreeNode("565 Auchterhouse")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("566 Kirremuir")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("567 Forfar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("568 Monikie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("569 Balmossie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("570 Monifieth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("571 Letham")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("572 Barry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("573 Carnoustie")
            subNode.Nodes.Add(subsubNode)

            ' 574 Arbroath South and 577 Arbroath North are not adjacent, since 575 Brechin and
            ' 576 Ferryden sit between them. A listing of Angus zones in tree order does not keep
            ' the two Arbroath zones together.
            subsubNode = New TreeNode("574 Arbroath South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("575 Brechin")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("576 Ferryden")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("577 Arbroath North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("578 Montrose")
            subNode.Nodes.Add(subsubNode)
        End If

        'ARGYLL AND BUTE
        subNode = New TreeNode("Argyll & Bute")
        ' Argyll & Bute holds zones 647 to 662, which is 16 nodes.
        node.Nodes.Add(subNode)

        ' Under VB's default Option Compare Binary this = is case sensitive. A User of "public" in
        ' lower case is therefore not equal to "Public" and still gets all 16 Argyll & Bute zones.
        ' If User is Nothing, VB also treats it as not equal to "Public", so the test is true and
        ' the zones are added.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("647 Tiree")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("648 Jura & Islay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("649 Mull")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("650 Kintyre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("651 Lochgilphead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("652 Oban")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("653 Connel")
            subNode.Nodes.Add(subsubNode)

            ' 654 Bute shares a word with its own area's text, Argyll & Bute. A text search for
            ' Bute matches both the area node and this zone, one level apart.
            subsubNode = New TreeNode("654 Bute")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("655 Dunoon")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("656 Dalmally")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("657 Tarbet")
            subNode.Nodes.Add(subsubNode)

            ' 658 Helensburgh and 660 Helensburgh North are split by 659 Garelochhead/Rhu. The two
            ' Helensburgh labels are in the same area but are not neighbours in the tree.
            subsubNode = New TreeNode("658 Helensburgh")
            subNode.Nodes.Add(subsubNode)

            ' The slash is part of the label text. Splitting this label at its first space gives
            ' 659 and Garelochhead/Rhu, so the slash stays inside the name part.
            subsubNode = New TreeNode("659 Garelochhead/Rhu")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("660 Helensburgh North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("661 Craigendoran")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("662 Cardross")
            subNode.Nodes.Add(subsubNode)
        End If

        'ABERDEEN
        subNode = New TreeNode("City Of Aberdeen")
        ' City Of Aberdeen holds zones 609 to 634 and then 712, which is 27 nodes.
        node.Nodes.Add(subNode)

        ' This test gates the airport as well, because 712 Aberdeen Airport is inside the same If.
        ' When a public user has Planning checked, City Of Aberdeen loses all 27 children, airport
        ' included. Each of 709 to 712 sits inside its own area's test in the same way, so no
        ' airport zone stays visible in the filtered view.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("609 Peterculter & Miltimber")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("610 Kingswells")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("611 Dyce")
            subNode.Nodes.Add(subsubNode)

            ' 612 Milton Of Murtle and 403 Milton Of Campsie under East Dunbartonshire both begin
            ' with Milton Of. A prefix search on those words finds one zone in each of two areas.
            subsubNode = New TreeNode("612 Milton Of Murtle")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("613 Stoneywood & Bucksburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("614 Mastrick")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("615 Summerhill")
            subNode.Nodes.Add(subsubNode)

            ' Two areas each have a Northfield zone; the other is 112 under City Of Edinburgh. The
            ' bracketed area name keeps the two place names different even without their numbers.
            subsubNode = New TreeNode("616 Northfield (Aberdeen)")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("617 Middleton Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("618 Mannofield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("619 Cornhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("620 Garthdee")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("621 Aberdeen West End")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("622 Kittybrewster")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("623 Old Aberdeen")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("624 Kincorth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("625 Ferryhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("626 Bridge Of Don")
            subNode.Nodes.Add(subsubNode)

            ' 627 Aberdeen Centre North and 628 Aberdeen Central differ only in their wording
            ' after Aberdeen. Their numbers are the clear way to tell them apart, and 621 Aberdeen
            ' West End also shares the prefix.
            subsubNode = New TreeNode("627 Aberdeen Centre North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("628 Aberdeen Central")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("629 Charleston & Cove Bay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("630 Denmore")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("631 Seaton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("632 Footdee")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("633 Altens")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("634 Torry")
            subNode.Nodes.Add(subsubNode)

            ' 712 is the highest zone number in the tree. It is placed after 634 rather than in
            ' number order, so the rule of ascending order within an area does not hold for
            ' airport zones.
            subsubNode = New TreeNode("712 Aberdeen Airport")
            subNode.Nodes.Add(subsubNode)
        End If

        'City of Dundee
        subNode = New TreeNode("City Of Dundee")
        ' City Of Dundee holds zones 546 to 564, which is 19 nodes.
        node.Nodes.Add(subNode)

        ' Or in VB does not short-circuit, so both User and Planning.Checked are read every time
        ' this test runs. That is once per gated area, or 30 reads of each per rebuild. Dundee's
        ' block is either skipped or built whole, so only some of its 19 zones never appear.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("546 Denhead Of Gray")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("547 Ninewells")
            subNode.Nodes.Add(subsubNode)

            ' 548 Dundee Airport has a number inside Dundee's ordinary run and is placed in number
            ' order, unlike 709 to 712, which sit at the end of their areas. A check for airport
            ' zones by the range 709 to 712 would miss it. It would also miss 694 Inverness
            ' Airport & Ardersier under Highland.
            subsubNode = New TreeNode("548 Dundee Airport")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("549 Lochee")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("550 Downfield West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("551 Dundee Law")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("552 Dundee West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("553 Downfield East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("554 Caird Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("555 Dundee Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("556 Hilltown")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("557 Fintry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("558 Kingsway East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("559 Craigie")
            subNode.Nodes.Add(subsubNode)

            ' The word Angus in 560 Douglas And Angus is also the Angus area's text. A search for
            ' Angus finds this City Of Dundee zone as well as the area node added earlier, between
            ' Aberdeenshire and Argyll & Bute.
            subsubNode = New TreeNode("560 Douglas And Angus")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("561 West Ferry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("562 Whitfield/Baldovie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("563 Broughty Ferry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("564 Barnhill")
            subNode.Nodes.Add(subsubNode)
        End If

        'EDinburgh
        subNode = New TreeNode("City Of Edinburgh")
        ' City Of Edinburgh holds zones 61 to 118 and then 709, which is 59 nodes. It is the
        ' second largest block after City Of Glasgow.
        node.Nodes.Add(subNode)

        ' Edinburgh's run continues straight on from Midlothian, which ends at 60, and hands over
        ' to West Lothian, which starts at 119. When the test fails, City Of Edinburgh loses 59
        ' children here, the largest drop after City Of Glasgow's 78.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("61 South Queensferry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("62 Newbridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("63 Kirkliston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("64 Ratho")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("65 Dalmeny")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("66 Balerno")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("67 Gogar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("68 Craigmount")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("69 Currie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("70 Edinburgh Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("71 Cramond/Barnton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("72 Corstorphine")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("73 Wester Hailes")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("74 Clerwood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("75 Saughton & Stenhouse")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("76 Colinton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("77 Kingsknowe")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("78 Drylaw")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("79 Pilton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("80 Saughtonhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("81 Ravelston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("82 Slateford")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("83 Cariglockhart")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("84 Gorgie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("85 Merchiston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("86 Haymarket")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("87 Granton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("88 Oxgangs")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("89 Inverleith")
            subNode.Nodes.Add(subsubNode)

            ' The bracket keeps this Dalry apart by name from 228 Dalry (Ayrshire) under North
            ' Ayrshire.
            subsubNode = New TreeNode("90 Dalry (Edinburgh)")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("91 Morningside")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("92 Stockbridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("93 Marchmont/Bruntsfield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("94 Tollcross")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("95 Fairmilehead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("96 Edinburgh Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("97 Newhaven")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("98 Old Town")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("99 Broughton")
            subNode.Nodes.Add(subsubNode)

            ' 100 South Side is the first three-digit label in this area. The tree keeps insertion
            ' order here. A plain text sort of Edinburgh's labels would put 100 to 118 ahead of 61
            ' to 99, because the character 1 comes before 6.
            subsubNode = New TreeNode("100 South Side")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("101 Mayfield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("102 Pilrig")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("103 Kaimes")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("104 Abbeyhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("105 Holyrood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("106 Liberton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("107 Leith")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("108 Prestonfield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("109 Restalrig")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("110 Gilmerton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("111 Moredun")
            subNode.Nodes.Add(subsubNode)

            ' This pairs with 616 Northfield (Aberdeen). The brackets are part of the label text.
            subsubNode = New TreeNode("112 Northfield (Edinburgh)")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("113 Eri")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("114 Niddrie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("115 Duddingston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("116 Potobello")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("117 Bruntstane/Joppa")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("118 Newcraighall")
            subNode.Nodes.Add(subsubNode)

            ' This is one of four airport zones, numbered 709 to 712, and each is appended at the
            ' end of its own area's list. 709 is here, 710 is under South Ayrshire, 711 is under
            ' Renfrewshire and 712 is under City Of Aberdeen. 707 and 708 are not used anywhere in
            ' the tree.
            subsubNode = New TreeNode("709 Edinburgh Airport")
            subNode.Nodes.Add(subsubNode)
        End If

        'GLASGOW
        subNode = New TreeNode("City Of Glasgow")
        ' City Of Glasgow holds zones 245 to 322, which is 78 nodes. That is the largest block,
        ' about 11 percent of the 710 zones (78 / 710).
        node.Nodes.Add(subNode)

        ' Glasgow's 245 to 322 follow East Renfrewshire's 232 to 244 and are followed by North
        ' Lanarkshire from 323. Skipping this block removes 78 of the 710 zone nodes, more than
        ' any other single test removes.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("245 Leverndale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("246 Crookston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("247 Garscadden")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("248 Drumchapel")
            subNode.Nodes.Add(subsubNode)

            ' 249 Hillington here and 427 Hillington West under Renfrewshire are in different
            ' areas. A text search for Hillington returns both, and the name alone does not say
            ' which area each belongs to, while the number does.
            subsubNode = New TreeNode("249 Hillington")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("250 Nitshill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("251 Old Drumchapel")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("252 Sheildhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("253 Priesthill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("254 Pollok")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("255 Scotstoun")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("256 South Cardonald")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("257 Cardonald")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("258 Jenny Lind")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("259 Jordanhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("260 Mosspark")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("261 Anniesland")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("262 Govan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("263 Kennishead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("264 Pollockshaws West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("265 Partick")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("266 Dumbreck")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("267 Hyndland")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("268 Kelvindale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("269 Maryhill North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("270 Ibrox")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("271 Maxwell Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("272 Pollokshaws East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("273 Kelvingrove")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("274 Maryhill South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("275 Crossmyloof")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("276 Exhibition Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("277 Shawlands")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("278 Muirend")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("279 Pollockshields")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("280 Kelvinbridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("281 Langside")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("282 Anderston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("283 Gilsochill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("284 Summerston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("285 Tradeston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("286 Charing Cross")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("287 Victoria Cross")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("288 Port Eglington")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("289 Queens Park And Mount Florida")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("290 Broomielaw")
            subNode.Nodes.Add(subsubNode)

            ' 291 Glasgow Centre and 297 Glasgow Centre Se begin with the same two words, with 292
            ' to 296 between them. A search for the prefix Glasgow Centre matches both.
            subsubNode = New TreeNode("291 Glasgow Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("292 Cathcart")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("293 Govanhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("294 Possil Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("295 Sighthill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("296 Gorbals")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("297 Glasgow Centre Se")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("298 Cowcaddens")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("299 Kings Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("300 Carmunock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("301 Prospecthill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("302 High Street")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("303 Springburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("304 Bridgeton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("305 Bellgrove")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("306 Stobhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("307 Dalmarnock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("308 Provan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("309 Dennistoun")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("310 Duke Street")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("311 Parkhead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("312 Barmulloch/Robroyston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("313 Carntyne")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("314 Riddrie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("315 Carmyle")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("316 Shettleston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("317 Garthamlock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("318 Mount Vernon")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("319 Barlanark")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("320 Garrowhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("321 Ballieston")
            subNode.Nodes.Add(subsubNode)

            ' 322 Easterhouse ends City Of Glasgow's run. 323 opens North Lanarkshire, which is
            ' added far below, after North Ayrshire. The next zone in number order is therefore
            ' not the next one built.
            subsubNode = New TreeNode("322 Easterhouse")
            subNode.Nodes.Add(subsubNode)
        End If

        'CLACKMANAN
        subNode = New TreeNode("Clackmannan")
        ' Clackmannan holds zones 470 to 476, which is 7 nodes.
        node.Nodes.Add(subNode)

        ' Clackmannan has 7 zones, the second fewest among gated areas after Eilean Siar's 2. Its
        ' numbers 470 to 476 fall between Stirling, which ends at 469, and Fife, which starts at
        ' 477.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("470 Tullibody")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("471 Menstrie/Alva")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("472 Alloa")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("473 Sauchie & Fishcross")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("474 Tillicoultry")
            subNode.Nodes.Add(subsubNode)

            ' This zone shares its place name with its own area. The number prefix keeps the texts
            ' apart: the area reads "Clackmannan" and the zone reads "475 Clackmannan".
            subsubNode = New TreeNode("475 Clackmannan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("476 Dollar")
            subNode.Nodes.Add(subsubNode)
        End If

        'DUMFRIES AND GALLOWAY
        subNode = New TreeNode("Dumfries & Galloway")
        ' Dumfries & Galloway holds zones 1 to 21, which is 21 nodes. It starts the number
        ' sequence even though it is ninth in the area order.
        node.Nodes.Add(subNode)

        ' Dumfries & Galloway owns the bottom of the range, so every zone with a one-digit number,
        ' 1 to 9, is in this block. When the test fails, no label with fewer than two digits
        ' appears anywhere in the tree.
        If Not User = "Public" Or Planning.Checked = False Then
            ' Zone 1 is the lowest number in the tree. No zone 0 is used.
            subsubNode = New TreeNode("1 Stranraer")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("2 Wigtown")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("3 Newton Stewart")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("4 St Johns Town")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("5 Kirkcudbright")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("6 Castle Douglas")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("7 Sanquhar/Kirkconnel")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("8 Thornhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("9 Dalbeattie")
            subNode.Nodes.Add(subsubNode)

            ' If the tree were ever sorted by text, 10 Newtonairds to 19 Annan would land between
            ' 1 Stranraer and 2 Wigtown, because a space sorts before any digit. The number order
            ' shown here holds only because nodes are added in that order and not sorted.
            subsubNode = New TreeNode("10 Newtonairds")
            subNode.Nodes.Add(subsubNode)

            ' This label holds a second separator, a spaced hyphen. Splitting it at the first
            ' space gives 11 and Dumfries - Maxwelltown, so the hyphen stays inside the name.
            ' Splitting at every space would break the name into the three parts Dumfries, - and
            ' Maxwelltown.
            subsubNode = New TreeNode("11 Dumfries - Maxwelltown")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("12 Dumfries Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("13 Locharbriggs")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("14 Dumfries South East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("15 Lochmaben")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("16 Moffat")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("17 Lockerbie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("18 Ecclefechan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("19 Annan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("20 Gretna")
            subNode.Nodes.Add(subsubNode)

            ' 21 Langholm is the last Dumfries & Galloway zone. Number 22 continues in Scottish
            ' Borders, which is added near the end of this routine, after Renfrewshire.
            subsubNode = New TreeNode("21 Langholm")
            subNode.Nodes.Add(subsubNode)
        End If

        'EAST AYRSHRE
        subNode = New TreeNode("East Ayrshire")
        ' East Ayrshire holds zones 183 to 199, which is 17 nodes.
        node.Nodes.Add(subNode)

        ' East Ayrshire's 183 to 199 sit between South Lanarkshire, which ends at 182, and South
        ' Ayrshire, which starts at 200. A failed test leaves East Ayrshire as a childless node
        ' between Dumfries & Galloway and East Dunbartonshire.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("183 Kilmarnock West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("184 Patna & Dalrymple")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("185 Dunlop")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("186 Kilmarnock Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("187 Kilmarnock South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("188 Kilmarnock North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("189 Kilmarnock East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("190 Hurlford")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("191 Stewarton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("192 Drongan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("193 Dalmellington")
            subNode.Nodes.Add(subsubNode)

            ' Labels join names with either And or &, as here and in 196 Galston, Darvel &
            ' Newmilns. A search for one form does not find the other. Looking for & misses 194,
            ' and looking for And misses 196.
            subsubNode = New TreeNode("194 Catrine And Mauchline")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("195 Auchinleck")
            subNode.Nodes.Add(subsubNode)

            ' This is the only East Ayrshire label with a comma. Splitting it at commas gives 196
            ' Galston and Darvel & Newmilns, so the text cannot be split at commas without
            ' breaking the name.
            subsubNode = New TreeNode("196 Galston, Darvel & Newmilns")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("197 Cumnock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("198 New Cumnock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("199 Muirkirk")
            subNode.Nodes.Add(subsubNode)
        End If

        'EAST DUNBARTONSHIRE
        subNode = New TreeNode("East Dunbartonshire")
        ' East Dunbartonshire holds zones 392 to 404, which is 13 nodes.
        node.Nodes.Add(subNode)

        ' East Dunbartonshire's 392 to 404 sit between Falkirk, which ends at 391, and
        ' Renfrewshire, which starts at 405. As elsewhere, the gate adds all 13 zones or none of
        ' them.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("392 Bearsden North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("393 Westerton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("394 Bearsden")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("395 Milngavie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("396 Torrance")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("397 Bishopbriggs North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("398 Bishopbriggs")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("399 Lennoxtown")
            subNode.Nodes.Add(subsubNode)

            ' The three Bishopbriggs labels, 397, 398 and 400, are broken by 399 Lennoxtown. They
            ' do not form a continuous run in the tree.
            subsubNode = New TreeNode("400 Bishopbriggs East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("401 Kirkintilloch West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("402 Lenzie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("403 Milton Of Campsie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("404 Kirkintilloch East")
            subNode.Nodes.Add(subsubNode)
        End If

        'EASt lothian
        subNode = New TreeNode("East Lothian")
        ' East Lothian holds zones 36 to 49, which is 14 nodes.
        node.Nodes.Add(subNode)

        ' East Lothian's 36 to 49 follow Scottish Borders, which ends at 35, and come before
        ' Midlothian, which starts at 50. Scottish Borders, whose run this one continues, is added
        ' much later in this routine.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("36 Musselburgh South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("37 Musselburgh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("38 Inveresk")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("39 Wallyford")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("40 Prestonpans")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("41 Tranent")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("42 Port Seton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("43 Pencaitlnd And Ormiston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("44 Longniddry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("45 Gullane And Aberlady")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("46 Haddington")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("47 North Berwick")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("48 Gifford")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("49 Dunbar")
            subNode.Nodes.Add(subsubNode)
        End If

        'EAST RENFREWSHIRE
        subNode = New TreeNode("East Renfrewshire")
        ' East Renfrewshire holds zones 232 to 244, which is 13 nodes.
        node.Nodes.Add(subNode)

        ' East Renfrewshire's 232 to 244 pick up after North Ayrshire's 231 and lead into City Of
        ' Glasgow's 245. The two areas share the same condition. When it is false, this area and
        ' City Of Glasgow, added earlier, both end up empty.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("232 Neilston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("233 Barrhead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("234 Arthurlie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("235 Patterton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("236 Newton Mearns")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("237 Eaglesham")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("238 Thornliebank")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("239 Whitecraigs")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("240 Williamwood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("241 Giffnock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("242 Clarkston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("243 Netherlee")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("244 Busby")
            subNode.Nodes.Add(subsubNode)
        End If

        'EILEAN SIAR
        subNode = New TreeNode("Eilean Siar")
        ' Eilean Siar holds only two zones, 663 and 664. It is the smallest gated block.
        node.Nodes.Add(subNode)

        ' The block is small, but it is gated the same way as every other area. A public user in
        ' planning mode sees Eilean Siar with no children.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("663 Uist And Barra")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("664 Lewis")
            ' 664 Lewis ends Eilean Siar. It is followed in number by 665 Skye, the first Highland
            ' zone, which is built right after Fife's block.
            subNode.Nodes.Add(subsubNode)
        End If

        'FALKIRK
        subNode = New TreeNode("Falkirk")
        ' Falkirk holds zones 371 to 391, which is 21 nodes.
        node.Nodes.Add(subNode)

        ' Falkirk's 371 to 391 continue from North Lanarkshire, which ends at 370, and lead into
        ' East Dunbartonshire, which starts at 392. Under a failed test the 21 Falkirk nodes are
        ' not created at all. Showing them needs this routine to run again with the test true.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("371 Denny")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("372 Bonnybridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("373 Larbert")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("374 Camelon")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("375 South Broomage")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("376 Falkirk South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("377 Slamannan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("378 Stenhousemuir")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("379 Grahamston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("380 Bainsforrd")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("381 Carron")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("382 Airth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("383 Middlefield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("384 Laurieston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("385 Grangemouth Centre")
            subNode.Nodes.Add(subsubNode)

            ' The Grangemouth labels use two forms. 385 Grangemouth Centre and 389 Grangemouth
            ' East have no hyphen, while this one has a spaced hyphen, so a search for the text
            ' Grangemouth - finds only 386.
            subsubNode = New TreeNode("386 Grangemouth - Bowhouse")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("387 Maddiston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("388 Polmont")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("389 Grangemouth East")
            subNode.Nodes.Add(subsubNode)

            ' The apostrophe in Bo'Ness is inside the double quotes, so VB reads it as a character
            ' of the string and not as the start of a comment. 390 Bo'Ness West and 391 Bo'Ness
            ' East are adjacent, so the two halves stay together in the tree.
            subsubNode = New TreeNode("390 Bo'Ness West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("391 Bo'Ness East")
            subNode.Nodes.Add(subsubNode)
        End If

        'FIFE
        subNode = New TreeNode("Fife")
        ' Fife holds zones 477 to 525, which is 49 nodes.
        node.Nodes.Add(subNode)

        ' Fife's 49 zones make it the third largest block, after City Of Glasgow with 78 and City
        ' Of Edinburgh with 59, and one more than North Lanarkshire's 48. Its numbers 477 to 525
        ' follow Clackmannan's 476 and run into Perth & Kinross at 526.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("477 Kincardine")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("478 Torryburn & Culross")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("479 Oakley & Saline")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("480 Dunfermline South West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("481 Dunfermline North West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("482 Dunfermline Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("483 Dunfermline North East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("484 Rosyth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("485 Dunfermline East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("486 Dunfermline South East")
            subNode.Nodes.Add(subsubNode)

            ' 487 North Queensferry matches 61 South Queensferry under City Of Edinburgh except
            ' for its first word. A search for Queensferry returns one zone from each of the two
            ' areas.
            subsubNode = New TreeNode("487 North Queensferry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("488 Kelty")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("489 Inverkeithing")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("490 Halbeath")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("491 Crossgates")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("492 Dalgety Bay West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("493 Dalgety Bay East & Aberdour")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("494 Cowdenbeath")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("495 Ballingry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("496 Lochgelly")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("497 Burntisland")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("498 Auchtermuchty")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("499 Cardenden")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("500 Leslie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("501 Raith")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("502 Glenrothes West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("503 Kinghorn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("504 Glenrothes South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("505 Templehall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("506 Falkland/Ladybank")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("507 Kirkcaldy")
            subNode.Nodes.Add(subsubNode)

            ' The Glenrothes labels mix forms. 502 Glenrothes West, 504 Glenrothes South and 509
            ' Glenrothes Centre have no hyphen, but this one does. A match on Glenrothes followed
            ' by a space and a direction word finds three of the four.
            subsubNode = New TreeNode("508 Glenrothes - North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("509 Glenrothes Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("510 Thornton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("511 Dysart")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("512 Markinch & Coaltown")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("513 Springfield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("514 Newburgh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("515 Buckhaven")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("516 Methill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("517 Cupar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("518 Leven")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("519 Kennoway")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("520 Newport On Tay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("521 Leuchars")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("522 Largo Bay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("523 Tayport")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("524 St Andrews")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("525 Crail & Anstruther")
            ' After 525 the next number is 526 in Perth & Kinross. Seven areas lie between Fife
            ' and Perth & Kinross in the tree: Highland, Inverclyde, Midlothian, Moray, North
            ' Ayrshire, North Lanarkshire and Orkney Islands.
            subNode.Nodes.Add(subsubNode)
        End If

        'HIGHLAND
        subNode = New TreeNode("Highland")
        ' Highland holds zones 665 to 706, which is 42 nodes. It ends the run of numbers from 1 to
        ' 706.
        node.Nodes.Add(subNode)

        ' Highland's 665 to 706 follow Eilean Siar, which ends at 664. The ordinary run stops at
        ' 706, so when the test fails here, the 42 children holding the top of that run are all
        ' left out.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("665 Skye")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("666 Loch Sheil")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("667 Mallaig")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("668 Banavie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("669 Kyle Of Localsh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("670 Gairloch/Ullapool")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("671 Fort William")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("672 Spean Bridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("673 Achnasheen")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("674 Loch Ness")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("675 North West Sutherland")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("676 Muir Of Ord")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("677 Culrain")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("678 Beauly")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("679 Dingwall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("680 Alness")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("681 Inverness West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("682 Kingussie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("683 South Kessock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("684 Inverness South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("685 Black Isle")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("686 Inverness North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("687 Inverness Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("688 Tain")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("689 Invergordon")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("690 Pittentrail")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("691 Culloden/Westhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("692 Dornoch")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("693 Ellan")
            subNode.Nodes.Add(subsubNode)

            ' 694 Inverness Airport & Ardersier is an airport zone numbered inside Highland's
            ' ordinary run. It is placed in number order among its neighbours and is not appended
            ' at the end the way 709 to 712 are.
            subsubNode = New TreeNode("694 Inverness Airport & Ardersier")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("695 Golspie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("696 Brora")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("697 Balintore")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("698 Nairn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("699 Strathhalladale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("700 Aviemore")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("701 Helmsdale & Lybster")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("702 Grantown On Spey")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("703 Thurso")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("704 Halkirk")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("705 John O Groats")
            subNode.Nodes.Add(subsubNode)
            ' Zone 706 is the last number before the airport zones. The next number used anywhere
            ' in the tree is 709.
            subsubNode = New TreeNode("706 Wick")
            subNode.Nodes.Add(subsubNode)
        End If

        'INVERCLYDE
        subNode = New TreeNode("Inverclyde")
        ' Inverclyde holds zones 429 to 443, which is 15 nodes.
        node.Nodes.Add(subNode)

        ' Inverclyde's 429 to 443 follow Renfrewshire's 428 and lead into West Dunbartonshire at
        ' 444. The two Greenock labels, 436 Greenock West and 437 Greenock, are adjacent in this
        ' block.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("429 Wemyss Bay")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("430 Inverkip")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("431 Chriswell")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("432 Gourock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("433 Branchton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("434 Fort Matilda")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("435 Drumfrochar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("436 Greenock West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("437 Greenock")
            subNode.Nodes.Add(subsubNode)

            ' 438 Whinhill here and 348 Whinhall under North Lanarkshire differ by a single letter
            ' and are in different areas. A loose text match can confuse them, so they are best
            ' told apart by number or area.
            subsubNode = New TreeNode("438 Whinhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("439 Cartsdyke")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("440 Bogston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("441 Kilmacolm")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("442 Port Glasgow")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("443 Woodhall")
            subNode.Nodes.Add(subsubNode)
        End If

        'MIDLOTHIAN
        subNode = New TreeNode("Midlothian")
        ' Midlothian holds zones 50 to 60, which is 11 nodes.
        node.Nodes.Add(subNode)

        ' Midlothian's 50 to 60 follow East Lothian's 49 and run into City Of Edinburgh at 61.
        ' With 11 zones it is among the smaller gated blocks. Only Eilean Siar with 2 and
        ' Clackmannan with 7 are smaller.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("50 Penicuik")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("51 Roslin And Bilston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("52 Loanhead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("53 Rosewell")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("54 Bonnyrigg")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("55 Danderhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("56 Millerhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("57 Gorebridge And Middleton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("58 Newtongrange")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("59 Dalkeith")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("60 Pathhead")
            ' 60 Pathhead closes Midlothian, and 61 South Queensferry under City Of Edinburgh
            ' continues the run. City Of Edinburgh was built earlier in the tree, so the number
            ' sequence steps back to an area already added.
            subNode.Nodes.Add(subsubNode)
        End If

        'MORRAY
        subNode = New TreeNode("Moray")
        ' Moray holds zones 635 to 646, which is 12 nodes.
        node.Nodes.Add(subNode)

        ' Moray's 635 to 646 come right after City Of Aberdeen's 634 and before Argyll & Bute's
        ' 647. The airport number 712, although it sits in City Of Aberdeen, is not part of this
        ' run, which goes straight from 634 to 635.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("635 Forres")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("636 Kinloss")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("637 Burghead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("638 Elgin")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("639 Rothes")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("640 Lossiemouth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("641 Dufftown")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("642 Fochabers")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("643 Keith")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("644 Buckie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("645 Cullen")
            subNode.Nodes.Add(subsubNode)

            ' 646 Keith East comes after 644 Buckie and 645 Cullen, three places from 643 Keith.
            ' The two Keith labels are therefore not neighbours.
            subsubNode = New TreeNode("646 Keith East")
            subNode.Nodes.Add(subsubNode)


        End If

        'NORTH AYRSHIRE
        subNode = New TreeNode("North Ayrshire")
        ' North Ayrshire holds zones 214 to 231, which is 18 nodes.
        node.Nodes.Add(subNode)

        ' North Ayrshire's 214 to 231 follow South Ayrshire's 213 and come before East
        ' Renfrewshire's 232. The three Irvine labels, 226, 229 and 230, and the two Kilwinning
        ' labels, 223 and 227, are each split by other zones.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("214 Arran")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("215 Cumbrae")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("216 Largs")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("217 Fairlie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("218 West Kilbride")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("219 Skelmorlie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("220 Ardrossan West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("221 Ardrossan East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("222 Saltcoats")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("223 Kilwinning West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("224 Kilbirnie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("225 Stevenston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("226 Irvine North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("227 Kilwinning East")
            subNode.Nodes.Add(subsubNode)

            ' This pairs with 90 Dalry (Edinburgh). Keep the brackets so the two labels stay
            ' different by name as well as by number.
            subsubNode = New TreeNode("228 Dalry (Ayrshire)")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("229 Irvine South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("230 Irvine East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("231 Beith")
            subNode.Nodes.Add(subsubNode)
        End If

        'NORTH LANARKSHIRE
        subNode = New TreeNode("North Lanarkshire")
        ' North Lanarkshire holds zones 323 to 370, which is 48 nodes.
        node.Nodes.Add(subNode)

        ' North Lanarkshire's 323 to 370 pick up from City Of Glasgow's 322 and run into Falkirk
        ' at 371. With 48 zones this is the fourth largest block. A failed test here drops more
        ' nodes than any other area except City Of Glasgow, City Of Edinburgh and Fife.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("323 Stepps")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("324 Balmalloch & Queenzieburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("325 Moodiesburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("326 Birkenshaw")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("327 Bargeddie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("328 Gartcosh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("329 Tannochside")
            subNode.Nodes.Add(subsubNode)

            ' Coatbridge labels mix forms. This one and 339 Coatbridge - Sunnyside use a spaced
            ' hyphen, but 334 Coatbridge has none. Splitting at the first space still yields the
            ' number 330 on its own.
            subsubNode = New TreeNode("330 Coatbridge - Townhead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("331 Kirkwood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("332 Bellshill North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("333 Westfield")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("334 Coatbridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("335 South Bellshill/Orbiston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("336 Kilsyth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("337 North Motherwell")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("338 Condorrat")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("339 Coatbridge - Sunnyside")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("340 Braedale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("341 Whifflet")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("342 Craiglinn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("343 Bellshill East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("344 Coatdyke")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("345 Airbles")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("346 Cumbernauld Village")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("347 Motherwell Centre")
            subNode.Nodes.Add(subsubNode)

            ' 348 Whinhall pairs by spelling with 438 Whinhill under Inverclyde. The two numbers
            ' also use the same digits in a different order, so swapping two digits moves a zone
            ' between areas.
            subsubNode = New TreeNode("348 Whinhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("349 Carnbroe")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("350 Cumbernauld West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("351 Cairnhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("352 Greenfaulds")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("353 Airdrie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("354 Cumbernauld East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("355 Carfin")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("356 Netherton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("357 Holytown")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("358 Carigneuk/Ravenscraig")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("359 Abronhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("360 Drumgelloch")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("361 Glenmavis")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("362 Wishaw")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("363 Cleland")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("364 Chapelhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("365 Wishaw North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("366 Newmains")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("367 Hartwood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("368 Plains & Caldercruix")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("369 Harthill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("370 Shotts")
            ' 370 Shotts is the last North Lanarkshire zone. 371 Denny under Falkirk continues the
            ' sequence, although Falkirk was built earlier, between Eilean Siar and Fife.
            subNode.Nodes.Add(subsubNode)
        End If

        'ORKNEY ISLANDS
        subNode = New TreeNode("Orkney Islands")
        ' Orkney Islands has no zone block and no filter test. It is a leaf in every mode, so in
        ' the filtered view it looks the same as every other area. Giving it zones means adding a
        ' gated block like the others, with numbers not already used.
        node.Nodes.Add(subNode)

        'PERTH AND KINROSS
        subNode = New TreeNode("Perth & Kinross")
        ' Perth & Kinross holds zones 526 to 545, which is 20 nodes. This area's Add follows
        ' Orkney's directly, with no block between them.
        node.Nodes.Add(subNode)

        ' Perth & Kinross's 526 to 545 follow Fife's 525 and lead into City Of Dundee at 546.
        ' Orkney Islands has no block of its own, so this is the first test after North
        ' Lanarkshire's.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("526 Aberfeldy")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("527 Crieff")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("528 Blackford")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("529 Pitlochry")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("530 Auchterarder")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("531 Balir Atholl")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("532 Methven")
            subNode.Nodes.Add(subsubNode)

            ' 533 Kinross repeats the second word of its area's text, Perth & Kinross. The labels
            ' 535, 536, 539, 540 and 542 Scone & East Perth also contain the word Perth, so a text
            ' search for Perth returns the area and five zones.
            subsubNode = New TreeNode("533 Kinross")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("534 Dunkeld")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("535 Perth West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("536 Perth North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("537 Cherrybank")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("538 Stanley")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("539 Perth Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("540 Perth South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("541 Bridge Of Earn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("542 Scone & East Perth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("543 Coupar Angus")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("544 Rattray/Blairgowrie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("545 Invergowrie")
            subNode.Nodes.Add(subsubNode)
        End If

        'RENFREWSHIRE
        subNode = New TreeNode("Renfrewshire")
        ' Renfrewshire holds zones 405 to 428 and then 711, which is 25 nodes.
        node.Nodes.Add(subNode)

        ' Renfrewshire's 405 to 428 follow East Dunbartonshire's 404 and lead into Inverclyde at
        ' 429. When the test fails, 711 Glasgow Airport goes with them, so the filtered view shows
        ' neither City Of Glasgow's zones nor this airport.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("405 Lochwinnoch")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("406 Bridge Of Weir")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("407 Langbank")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("408 Houston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("409 Miliken Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("410 Howwood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("411 Bishopton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("412 Johnstone North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("413 Linwood")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("414 Johnstone South")
            subNode.Nodes.Add(subsubNode)

            ' The Paisley labels use two styles. 415, 418, 419, 422 and 424 put a spaced hyphen
            ' after Paisley, while 416, 420, 421 and 426 do not, so a search for the text Paisley
            ' - finds five of the nine.
            subsubNode = New TreeNode("415 Paisley - Foxbar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("416 Paisley North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("417 Erskine")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("418 Paisley - Loundsdale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("419 Paisley - Glenburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("420 Paisley Central")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("421 Paisley Gallowhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("422 Paisley - Charleston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("423 Renfrew South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("424 Paisley - Dykebar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("425 Blythswood/Renfrew Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("426 Paisley West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("427 Hillington West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("428 Braehead")
            subNode.Nodes.Add(subsubNode)

            ' Glasgow Airport, zone 711, is listed under Renfrewshire here, not under City Of
            ' Glasgow. Looking for it under the City Of Glasgow node will not find it.
            subsubNode = New TreeNode("711 Glasgow Airport")
            subNode.Nodes.Add(subsubNode)
        End If

        'SCOTTISH BORDERS
        subNode = New TreeNode("Scottish Borders")
        ' Scottish Borders holds zones 22 to 35, which is 14 nodes.
        node.Nodes.Add(subNode)

        ' Scottish Borders' 22 to 35 continue from Dumfries & Galloway's 21 and lead into East
        ' Lothian at 36. Both neighbouring runs belong to areas added earlier in the tree than
        ' Scottish Borders.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("22 West Linton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("23 Peebles")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("24 Innerleithen")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("25 Selkirk")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("26 Stow")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("27 Hawick")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("28 Galashiels")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("29 Melrose/St Boswells")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("30 Lauder")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("31 Jedburgh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("32 Kelso")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("33 Coldstream")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("34 Eyemouth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("35 Duns & Chirnside")
            ' 35 Duns & Chirnside closes Scottish Borders. 36 Musselburgh South under East Lothian
            ' continues the sequence, and East Lothian was built earlier, after East
            ' Dunbartonshire.
            subNode.Nodes.Add(subsubNode)
        End If

        'SHETLAND ISLANDS
        subNode = New TreeNode("Shetland Islands")
        ' Shetland Islands, like Orkney Islands, is added with no zones and no filter test. It
        ' stays a leaf whoever the user is.
        node.Nodes.Add(subNode)


        'SHOUTH AYRSHIRE

        subNode = New TreeNode("South Ayrshire")
        ' South Ayrshire holds zones 200 to 213 and then 710, which is 15 nodes.
        node.Nodes.Add(subNode)

        ' South Ayrshire's 200 to 213 follow East Ayrshire's 199 and run into North Ayrshire at
        ' 214. This is the first test after Shetland Islands, which, like Orkney Islands, is added
        ' with no test.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("200 Barrhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("201 Maybole")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("202 Girvan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("203 Barassie")
            subNode.Nodes.Add(subsubNode)

            ' 204 Dunoon & Alloway and 655 Dunoon under Argyll & Bute share the word Dunoon. A
            ' search for it returns zones from two areas that are far apart in both number and
            ' tree order.
            subsubNode = New TreeNode("204 Dunoon & Alloway")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("205 Ayr")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("206 Troon")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("207 Ayr East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("208 Newton On Ayr")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("209 Glenparks")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("210 Prestwick Town")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("211 Dundonald & Symington")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("212 Coylton")
            subNode.Nodes.Add(subsubNode)

            ' 213 Annbank & Tarbolton ends South Ayrshire's ordinary run, and 214 Arran under
            ' North Ayrshire continues it. North Ayrshire was built earlier, after Moray.
            subsubNode = New TreeNode("213 Annbank & Tarbolton")
            subNode.Nodes.Add(subsubNode)

            ' Zone 710 is added last in South Ayrshire, after 213, in the same way as the other
            ' airport zones.
            subsubNode = New TreeNode("710 Prestwick Airport")
            subNode.Nodes.Add(subsubNode)
        End If

        'SOUTH LANARKSHIRE
        subNode = New TreeNode("South Lanarkshire")
        ' South Lanarkshire holds zones 143 to 182, which is 40 nodes.
        node.Nodes.Add(subNode)

        ' South Lanarkshire's 143 to 182 follow West Lothian's 142 and lead into East Ayrshire at
        ' 183. West Lothian, which holds the run just before this one, is the last area added. Its
        ' 40 zones make this the sixth largest block, after Glasgow, Edinburgh, Fife, North
        ' Lanarkshire and Highland.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("143 Thorntonhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("144 Hairmyres")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("145 Croftfoot")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("146 College Milton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("147 Rutherglen")
            subNode.Nodes.Add(subsubNode)

            ' Five labels here start with East Kilbride followed by a spaced hyphen: 148, 151,
            ' 153, 154 and 157. Other places are interleaved between them, so they do not form one
            ' run.
            subsubNode = New TreeNode("148 East Kilbride - Greenhills")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("149 High Crosshill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("150 Burnside")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("151 East Kilbride - West Mians")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("152 Cambuslang")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("153 East Kilbride - East Mains")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("154 East Kilbride - Kelvin")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("155 Kirkhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("156 Flemington")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("157 East Kilbride - Calderwood")
            subNode.Nodes.Add(subsubNode)

            ' The bracket is part of the label text, and this is the only Newton zone in the tree.
            subsubNode = New TreeNode("158 Newton (Lanarkshire)")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("159 Strathaven")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("160 Blantyre North")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("161 Blantyre South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("162 High Blantyre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("163 Hillhouse/Earnock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("164 Uddingston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("165 Hamilton West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("166 Hamilton Park")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("167 Miekle Earnock")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("168 Hamilton - Silvertonhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("169 Hamilton Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("170 Chatelherault")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("171 Stonehouse")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("172 Larkhall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("173 Merryton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("174 Kirkmuirhill")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("175 Law")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("176 Lesmahagow")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("177 Carluke")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("178 Lanark")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("179 Abington")
            subNode.Nodes.Add(subsubNode)

            ' 180 Forth and 469 Forthside under Stirling share the text Forth. A prefix match on
            ' Forth finds a zone in each of two areas.
            subsubNode = New TreeNode("180 Forth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("181 Carstairs/Carnwarth")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("182 Biggar")
            subNode.Nodes.Add(subsubNode)
        End If

        'STIRLING
        subNode = New TreeNode("Stirling")
        ' Stirling holds zones 458 to 469, which is 12 nodes.
        node.Nodes.Add(subNode)

        ' Stirling's 458 to 469 follow West Dunbartonshire's 457 and lead into Clackmannan at 470.
        ' In the tree the Stirling node comes just before West Dunbartonshire, the reverse of
        ' their number order.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("458 Crainlarich")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("459 Killearn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("460 Strathblane")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("461 Callendar")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("462 Stirling West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("463 Stirling South")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("464 Bridge Of Allan")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("465 Dunblane")
            subNode.Nodes.Add(subsubNode)

            ' 466 Stirling Centre, like 462 Stirling West and 463 Stirling South, repeats its
            ' area's text. A search for Stirling returns the area node and three zones.
            subsubNode = New TreeNode("466 Stirling Centre")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("467 Cornton/Causewayhead")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("468 Bannockburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("469 Forthside")
            subNode.Nodes.Add(subsubNode)
        End If

        'WEST DUNBARTONSHIRE
        subNode = New TreeNode("West Dunbartonshire")
        ' West Dunbartonshire holds zones 444 to 457, which is 14 nodes.
        node.Nodes.Add(subNode)

        ' West Dunbartonshire's 444 to 457 follow Inverclyde's 443 and lead into Stirling at 458.
        ' If the test fails, this area and West Lothian, the last two nodes added, are both left
        ' without children.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("444 Renton")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("445 Dumbarton West")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("446 Dumbarton Central")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("447 Balloch")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("448 Dumbarton East")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("449 Alexandria")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("450 Bowling")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("451 Kilpatrick")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("452 Dalmuir")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("453 Duntocher")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("454 Clydebank")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("455 Kilbowie")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("456 Yoker")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("457 Drumry")
            ' 457 Drumry ends West Dunbartonshire. 458 Crainlarich, added just above under
            ' Stirling, continues the number run, so these two areas are neighbours in both orders
            ' but in reverse.
            subNode.Nodes.Add(subsubNode)
        End If


        'WEST LOTHIAN
        subNode = New TreeNode("West Lothian")
        ' West Lothian is the last area added, and it holds zones 119 to 142, which is 24 nodes.
        ' In a full build these 24 are the final nodes, taking the count to 743.
        node.Nodes.Add(subNode)

        ' West Lothian's 119 to 142 follow City Of Edinburgh's 118 and lead into South Lanarkshire
        ' at 143. This is the last copy of the test, so any change to the condition must reach
        ' this block too, or West Lothian will differ from the other 29 areas.
        If Not User = "Public" Or Planning.Checked = False Then
            subsubNode = New TreeNode("119 Blackridge")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("120 Polkemmet/Heartlands")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("121 Fauldhouse")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("122 Armadale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("123 Torphichen")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("124 Whitburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("125 Breich")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("126 Addiewell/Stoneyburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("127 Bathgate")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("128 Blackburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("129 Linlithgow")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("130 Boghall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("131 Deans")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("132 Livingston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("133 Uphall")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("134 West Calder")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("135 Dedridge & Almondvale")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("136 Murieston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("137 Winchburgh")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("138 Mid Calder")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("139 Uphall Station & Pumpherston")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("140 Broxburn")
            subNode.Nodes.Add(subsubNode)

            subsubNode = New TreeNode("141 Kirknewton")
            subNode.Nodes.Add(subsubNode)

            ' 142 Wilkieston & East Calder is the last node created in a full build. The routine
            ' ends right after its Add, so the tree the user sees is exactly what was added above,
            ' collapsed, with West Lothian as the last area.
            subsubNode = New TreeNode("142 Wilkieston & East Calder")
            subNode.Nodes.Add(subsubNode)
        End If
    End Sub


End Class
End Namespace

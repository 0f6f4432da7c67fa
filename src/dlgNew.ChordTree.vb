Imports Microsoft.Win32
Partial Public Class dlgNew

    ''' <summary>
    ''' Rebuilds the tree from scratch on each call. IsMinor chooses between the minor and major
    ''' variants of the dd, od, m and others groups. EntryValue is not a parameter but sets how many
    ''' groups appear. Example: EntryValue 1 gives only std and 79th, with 22 chord leaves in all
    ''' (12 under std, 6 under 7th5, 4 under 9th). At that level IsMinor changes nothing, because
    ''' every minor-only and major-only block also requires EntryValue above 1.
    ''' </summary>
    Private Sub ChangeTreeView(ByVal IsMinor As Boolean)
        ' ProductName comes from the application's assembly information and is already a String,
        ' so ToString just yields it for the Select Case comparison against one fixed name.
        With My.Application.Info.ProductName
            Select Case .ToString
                ' Only this one product name takes the alternative path. Any other name falls to
                ' Case Else and gets the full tree built below.
                Case "Desk Top Harmony LE"
                    ' Hands the entire build to FreeChangeTreeView. IsMinor is not passed on and
                    ' trvChord is not cleared in this branch, so for this product nothing below
                    ' decides what the tree contains.
                    FreeChangeTreeView()
                Case Else
                    ' Clearing first matters. Without it a second call would append a second std,
                    ' 79th and so on, and key lookups such as Item("std") return the first node
                    ' with that key, so new children would land under the old nodes.
                    Me.trvChord.Nodes.Clear()
                    ' Inside this With block a leading dot means the root collection of trvChord.
                    ' So .Add makes a top-level node and .Item(key) finds a top-level node by the
                    ' key given as the first Add argument; the second Add argument is the visible
                    ' text.
                    With Me.trvChord.Nodes
                        ' First top-level group, labelled StringWord(114). It and 79th are the
                        ' only groups built whatever EntryValue and IsMinor are.
                        .Add("std", fMessage.StringWord(114))
                        ' Each nested node is reached by walking keys from the root, Item("std")
                        ' then Nodes.Item("b1"). A key that is not found yields Nothing and the
                        ' following .Nodes then throws NullReferenceException, so a parent must be
                        ' added before any line that looks it up.
                        .Item("std").Nodes.Add("b1", fMessage.StringWord(115))
                        ' Leaf text comes from ChordName with a numeric index. The node's key does
                        ' not encode that index; for example key 4_1 is paired with ChordName(3)
                        ' and key 5_1 with ChordName(4).
                        .Item("std").Nodes.Item("b1").Nodes.Add("1_1", fMessage.ChordName(1))
                        ' The Tag repeats the ChordName index as a string, here "1" for
                        ' ChordName(1). This pairing holds for every leaf in this method. A reader
                        ' of the selected node gets the index back with a string-to-number
                        ' conversion, and group nodes are the ones left with no Tag.
                        .Item("std").Nodes.Item("b1").Nodes.Item("1_1").Tag = "1"
                        .Item("std").Nodes.Item("b1").Nodes.Add("2_1", fMessage.ChordName(2))
                        .Item("std").Nodes.Item("b1").Nodes.Item("2_1").Tag = "2"
                        .Item("std").Nodes.Item("b1").Nodes.Add("4_1", fMessage.ChordName(3))
                        .Item("std").Nodes.Item("b1").Nodes.Item("4_1").Tag = "3"
                        .Item("std").Nodes.Item("b1").Nodes.Add("5_1", fMessage.ChordName(4))
                        .Item("std").Nodes.Item("b1").Nodes.Item("5_1").Tag = "4"
                        .Item("std").Nodes.Item("b1").Nodes.Add("6_1", fMessage.ChordName(5))
                        .Item("std").Nodes.Item("b1").Nodes.Item("6_1").Tag = "5"
                        ' Second subgroup of std, with leaves 11 to 14.
                        .Item("std").Nodes.Add("b3", fMessage.StringWord(116))
                        .Item("std").Nodes.Item("b3").Nodes.Add("1_3", fMessage.ChordName(11))
                        .Item("std").Nodes.Item("b3").Nodes.Item("1_3").Tag = "11"
                        .Item("std").Nodes.Item("b3").Nodes.Add("2_3", fMessage.ChordName(12))
                        .Item("std").Nodes.Item("b3").Nodes.Item("2_3").Tag = "12"
                        .Item("std").Nodes.Item("b3").Nodes.Add("4_3", fMessage.ChordName(13))
                        .Item("std").Nodes.Item("b3").Nodes.Item("4_3").Tag = "13"
                        .Item("std").Nodes.Item("b3").Nodes.Add("5_3", fMessage.ChordName(14))
                        .Item("std").Nodes.Item("b3").Nodes.Item("5_3").Tag = "14"
                        ' Third subgroup of std, with three leaves, 21 to 23. This completes the
                        ' 12 leaves under std.
                        .Item("std").Nodes.Add("b5", fMessage.StringWord(117))
                        .Item("std").Nodes.Item("b5").Nodes.Add("1_5", fMessage.ChordName(21))
                        .Item("std").Nodes.Item("b5").Nodes.Item("1_5").Tag = "21"
                        .Item("std").Nodes.Item("b5").Nodes.Add("4_5", fMessage.ChordName(22))
                        .Item("std").Nodes.Item("b5").Nodes.Item("4_5").Tag = "22"
                        .Item("std").Nodes.Item("b5").Nodes.Add("5_5", fMessage.ChordName(23))
                        .Item("std").Nodes.Item("b5").Nodes.Item("5_5").Tag = "23"
                        ' Second unconditional top-level group. Children are added in this order:
                        ' 7th5, then 7th2 and 7th4 when EntryValue exceeds 1, then 9th. The gated
                        ' subgroups therefore sit between the two fixed ones.
                        .Add("79th", fMessage.StringWord(118))
                        ' 7th5 is always present and holds six leaves, 31 to 36.
                        .Item("79th").Nodes.Add("7th5", fMessage.StringWord(123))
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_1", fMessage.ChordName(31))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_1").Tag = "31"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_3", fMessage.ChordName(32))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_3").Tag = "32"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_5", fMessage.ChordName(33))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_5").Tag = "33"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_7", fMessage.ChordName(34))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_7").Tag = "34"
                        ' Keys 7th__3 and 7th__5 differ from 7th5_3 and 7th5_5 and are used
                        ' exactly as written in both the Add and the Tag line. If the two
                        ' spellings ever differ, the Tag line's lookup returns Nothing and throws.
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th__3", fMessage.ChordName(35))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th__3").Tag = "35"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th__5", fMessage.ChordName(36))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th__5").Tag = "36"
                        ' First EntryValue gate. Only greater-than-1 and greater-than-3 are tested
                        ' anywhere in this method. So EntryValue 2 and 3 produce identical trees,
                        ' and so do 1 and any lower value.
                        If EntryValue > 1 Then
                            .Item("79th").Nodes.Add("7th2", fMessage.StringWord(124))
                            .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_1", fMessage.ChordName(41))
                            .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_1").Tag = "41"
                            .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_3", fMessage.ChordName(42))
                            .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_3").Tag = "42"
                            .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_5", fMessage.ChordName(43))
                            .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_5").Tag = "43"
                            .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_7", fMessage.ChordName(44))
                            .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_7").Tag = "44"
                            ' 7th4 mirrors 7th2 in shape, with leaves 51 to 54.
                            .Item("79th").Nodes.Add("7th4", fMessage.StringWord(125))
                            .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_1", fMessage.ChordName(51))
                            .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_1").Tag = "51"
                            .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_3", fMessage.ChordName(52))
                            .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_3").Tag = "52"
                            .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_5", fMessage.ChordName(53))
                            .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_5").Tag = "53"
                            .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_7", fMessage.ChordName(54))
                            .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_7").Tag = "54"
                        End If
                        ' 9th is added after the gated block, so it is the second child of 79th
                        ' when EntryValue is 1 and the fourth when EntryValue is 2 or more.
                        .Item("79th").Nodes.Add("9th", fMessage.StringWord(119))
                        .Item("79th").Nodes.Item("9th").Nodes.Add("9th5_1", fMessage.ChordName(91))
                        .Item("79th").Nodes.Item("9th").Nodes.Item("9th5_1").Tag = "91"
                        .Item("79th").Nodes.Item("9th").Nodes.Add("9th__3", fMessage.ChordName(92))
                        .Item("79th").Nodes.Item("9th").Nodes.Item("9th__3").Tag = "92"
                        .Item("79th").Nodes.Item("9th").Nodes.Add("9th__5", fMessage.ChordName(93))
                        .Item("79th").Nodes.Item("9th").Nodes.Item("9th__5").Tag = "93"
                        .Item("79th").Nodes.Item("9th").Nodes.Add("9th__7", fMessage.ChordName(94))
                        .Item("79th").Nodes.Item("9th").Nodes.Item("9th__7").Tag = "94"

                        ' The dd top-level group exists only when EntryValue exceeds 1. Its three
                        ' base subgroups, 5V, 5V7 and 5V9, are built the same way for major and
                        ' minor.
                        If EntryValue > 1 Then
                            ' dd is labelled StringWord(120) and is keyed "dd" so the following
                            ' lines can reach it.
                            .Add("dd", fMessage.StringWord(120))
                            .Item("dd").Nodes.Add("5V", fMessage.StringWord(126))
                            .Item("dd").Nodes.Item("5V").Nodes.Add("5V_1", fMessage.ChordName(101))
                            .Item("dd").Nodes.Item("5V").Nodes.Item("5V_1").Tag = "101"
                            .Item("dd").Nodes.Item("5V").Nodes.Add("5V_3", fMessage.ChordName(102))
                            .Item("dd").Nodes.Item("5V").Nodes.Item("5V_3").Tag = "102"
                            .Item("dd").Nodes.Item("5V").Nodes.Add("5V_5", fMessage.ChordName(103))
                            .Item("dd").Nodes.Item("5V").Nodes.Item("5V_5").Tag = "103"
                            ' 5V7 has five leaves, 111 to 115. The last key, 5_7_5, does not share
                            ' the 5V7_ prefix of the others, so its Tag line must repeat that
                            ' exact spelling.
                            .Item("dd").Nodes.Add("5V7", fMessage.StringWord(127))
                            .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_1", fMessage.ChordName(111))
                            .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_1").Tag = "111"
                            .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_3", fMessage.ChordName(112))
                            .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_3").Tag = "112"
                            .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_5", fMessage.ChordName(113))
                            .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_5").Tag = "113"
                            .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_7", fMessage.ChordName(114))
                            .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_7").Tag = "114"
                            .Item("dd").Nodes.Item("5V7").Nodes.Add("5_7_5", fMessage.ChordName(115))
                            .Item("dd").Nodes.Item("5V7").Nodes.Item("5_7_5").Tag = "115"
                            ' 5V9 holds four leaves, 121 to 124.
                            .Item("dd").Nodes.Add("5V9", fMessage.StringWord(128))
                            .Item("dd").Nodes.Item("5V9").Nodes.Add("5V9_1", fMessage.ChordName(121))
                            .Item("dd").Nodes.Item("5V9").Nodes.Item("5V9_1").Tag = "121"
                            .Item("dd").Nodes.Item("5V9").Nodes.Add("5_9_3", fMessage.ChordName(122))
                            .Item("dd").Nodes.Item("5V9").Nodes.Item("5_9_3").Tag = "122"
                            .Item("dd").Nodes.Item("5V9").Nodes.Add("5_9_5", fMessage.ChordName(123))
                            .Item("dd").Nodes.Item("5V9").Nodes.Item("5_9_5").Tag = "123"
                            .Item("dd").Nodes.Item("5V9").Nodes.Add("5_9_7", fMessage.ChordName(124))
                            .Item("dd").Nodes.Item("5V9").Nodes.Item("5_9_7").Tag = "124"
                            ' Minor keys get two extra dd subgroups, 5V7- and 5V9-, placed after
                            ' 5V9. This test sits inside the greater-than-1 block, so minor mode
                            ' at EntryValue 1 shows no dd at all.
                            If IsMinor = True Then
                                .Item("dd").Nodes.Add("5V7-", fMessage.StringWord(145))
                                .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_1", fMessage.ChordName(131))
                                .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_1").Tag = "131"
                                .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_3", fMessage.ChordName(132))
                                .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_3").Tag = "132"
                                .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_5", fMessage.ChordName(133))
                                .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_5").Tag = "133"
                                .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_7", fMessage.ChordName(134))
                                .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_7").Tag = "134"
                                .Item("dd").Nodes.Item("5V7-").Nodes.Add("5_7-_5", fMessage.ChordName(135))
                                .Item("dd").Nodes.Item("5V7-").Nodes.Item("5_7-_5").Tag = "135"
                                ' 5V9- has three leaves, 142 to 144, where 5V9 above has four.
                                .Item("dd").Nodes.Add("5V9-", fMessage.StringWord(146))
                                .Item("dd").Nodes.Item("5V9-").Nodes.Add("5_9-_3", fMessage.ChordName(142))
                                .Item("dd").Nodes.Item("5V9-").Nodes.Item("5_9-_3").Tag = "142"
                                .Item("dd").Nodes.Item("5V9-").Nodes.Add("5_9-_5", fMessage.ChordName(143))
                                .Item("dd").Nodes.Item("5V9-").Nodes.Item("5_9-_5").Tag = "143"
                                .Item("dd").Nodes.Item("5V9-").Nodes.Add("5_9-_7", fMessage.ChordName(144))
                                .Item("dd").Nodes.Item("5V9-").Nodes.Item("5_9-_7").Tag = "144"
                            End If

                        End If

                        ' od is added only when EntryValue exceeds 3. Its contents are written out
                        ' separately in each branch, so a change to a subgroup both branches
                        ' contain, such as 4V or 6V, has to be made in both places to keep them
                        ' alike.
                        If EntryValue > 3 Then
                            ' Minor branch of od. It has three subgroups, 4V, 6V and VI_3, and no
                            ' 2V.
                            If IsMinor = True Then
                                ' Both branches add the key od but with different labels:
                                ' StringWord(148) here and StringWord(147) in the major branch.
                                .Add("od", fMessage.StringWord(148))
                                ' In minor mode 4V starts with three extra leaves, 231 to 233. The
                                ' 241 to 245 and 251 to 254 runs follow, for 12 leaves against 9
                                ' in the major branch.
                                .Item("od").Nodes.Add("4V", fMessage.StringWord(150))
                                .Item("od").Nodes.Item("4V").Nodes.Add("4V_1", fMessage.ChordName(231))
                                .Item("od").Nodes.Item("4V").Nodes.Item("4V_1").Tag = "231"
                                .Item("od").Nodes.Item("4V").Nodes.Add("4V_3", fMessage.ChordName(232))
                                .Item("od").Nodes.Item("4V").Nodes.Item("4V_3").Tag = "232"
                                .Item("od").Nodes.Item("4V").Nodes.Add("4V_5", fMessage.ChordName(233))
                                .Item("od").Nodes.Item("4V").Nodes.Item("4V_5").Tag = "233"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_1", fMessage.ChordName(241))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_1").Tag = "241"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_3", fMessage.ChordName(242))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_3").Tag = "242"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_5", fMessage.ChordName(243))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_5").Tag = "243"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_7", fMessage.ChordName(244))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_7").Tag = "244"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4_5", fMessage.ChordName(245))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4_5").Tag = "245"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4V_1", fMessage.ChordName(251))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4V_1").Tag = "251"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4_3", fMessage.ChordName(252))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4_3").Tag = "252"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4_5", fMessage.ChordName(253))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4_5").Tag = "253"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4_7", fMessage.ChordName(254))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4_7").Tag = "254"
                                ' 6V gets leaves 261 to 263, 271 to 275 and 281 to 284 in both
                                ' branches. Only this minor branch appends 291 to 294 after them,
                                ' giving 16 leaves here against 12 in major mode.
                                .Item("od").Nodes.Add("6V", fMessage.StringWord(151))
                                .Item("od").Nodes.Item("6V").Nodes.Add("6V_1", fMessage.ChordName(261))
                                .Item("od").Nodes.Item("6V").Nodes.Item("6V_1").Tag = "261"
                                .Item("od").Nodes.Item("6V").Nodes.Add("6V_3", fMessage.ChordName(262))
                                .Item("od").Nodes.Item("6V").Nodes.Item("6V_3").Tag = "262"
                                .Item("od").Nodes.Item("6V").Nodes.Add("6V_5", fMessage.ChordName(263))
                                .Item("od").Nodes.Item("6V").Nodes.Item("6V_5").Tag = "263"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_1", fMessage.ChordName(271))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_1").Tag = "271"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_3", fMessage.ChordName(272))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_3").Tag = "272"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_5", fMessage.ChordName(273))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_5").Tag = "273"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_7", fMessage.ChordName(274))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_7").Tag = "274"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6_5", fMessage.ChordName(275))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6_5").Tag = "275"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6V_1", fMessage.ChordName(281))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6V_1").Tag = "281"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6_3", fMessage.ChordName(282))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6_3").Tag = "282"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6_5", fMessage.ChordName(283))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6_5").Tag = "283"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6_7", fMessage.ChordName(284))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6_7").Tag = "284"
                                .Item("od").Nodes.Item("6V").Nodes.Add("m9th6V_1", fMessage.ChordName(291))
                                .Item("od").Nodes.Item("6V").Nodes.Item("m9th6V_1").Tag = "291"
                                .Item("od").Nodes.Item("6V").Nodes.Add("m9th6_3", fMessage.ChordName(292))
                                .Item("od").Nodes.Item("6V").Nodes.Item("m9th6_3").Tag = "292"
                                .Item("od").Nodes.Item("6V").Nodes.Add("m9th6_5", fMessage.ChordName(293))
                                .Item("od").Nodes.Item("6V").Nodes.Item("m9th6_5").Tag = "293"
                                .Item("od").Nodes.Item("6V").Nodes.Add("m9th6_7", fMessage.ChordName(294))
                                .Item("od").Nodes.Item("6V").Nodes.Item("m9th6_7").Tag = "294"
                                ' The group and its single child share the key VI_3. Keys need
                                ' only be unique within one collection, and the Tag line searches
                                ' the group's own children, so it finds the child. In minor mode
                                ' VI_3 holds only leaf 301.
                                .Item("od").Nodes.Add("VI_3", fMessage.StringWord(154))
                                .Item("od").Nodes.Item("VI_3").Nodes.Add("VI_3", fMessage.ChordName(301))
                                .Item("od").Nodes.Item("VI_3").Nodes.Item("VI_3").Tag = "301"
                            Else
                                ' Major branch of od. Unlike the minor branch it starts with a 2V
                                ' subgroup, and its 4V has no leaves 231 to 233.
                                .Add("od", fMessage.StringWord(147))
                                ' 2V appears only for major keys, with leaves 201 to 203, 211 to
                                ' 215 and 221 to 224, twelve in all.
                                .Item("od").Nodes.Add("2V", fMessage.StringWord(149))
                                .Item("od").Nodes.Item("2V").Nodes.Add("2V_1", fMessage.ChordName(201))
                                .Item("od").Nodes.Item("2V").Nodes.Item("2V_1").Tag = "201"
                                .Item("od").Nodes.Item("2V").Nodes.Add("2V_3", fMessage.ChordName(202))
                                .Item("od").Nodes.Item("2V").Nodes.Item("2V_3").Tag = "202"
                                .Item("od").Nodes.Item("2V").Nodes.Add("2V_5", fMessage.ChordName(203))
                                .Item("od").Nodes.Item("2V").Nodes.Item("2V_5").Tag = "203"
                                .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_1", fMessage.ChordName(211))
                                .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_1").Tag = "211"
                                .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_3", fMessage.ChordName(212))
                                .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_3").Tag = "212"
                                .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_5", fMessage.ChordName(213))
                                .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_5").Tag = "213"
                                .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_7", fMessage.ChordName(214))
                                .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_7").Tag = "214"
                                .Item("od").Nodes.Item("2V").Nodes.Add("7th2_5", fMessage.ChordName(215))
                                .Item("od").Nodes.Item("2V").Nodes.Item("7th2_5").Tag = "215"
                                .Item("od").Nodes.Item("2V").Nodes.Add("9th2V_1", fMessage.ChordName(221))
                                .Item("od").Nodes.Item("2V").Nodes.Item("9th2V_1").Tag = "221"
                                .Item("od").Nodes.Item("2V").Nodes.Add("9th2_3", fMessage.ChordName(222))
                                .Item("od").Nodes.Item("2V").Nodes.Item("9th2_3").Tag = "222"
                                .Item("od").Nodes.Item("2V").Nodes.Add("9th2_5", fMessage.ChordName(223))
                                .Item("od").Nodes.Item("2V").Nodes.Item("9th2_5").Tag = "223"
                                .Item("od").Nodes.Item("2V").Nodes.Add("9th2_7", fMessage.ChordName(224))
                                .Item("od").Nodes.Item("2V").Nodes.Item("9th2_7").Tag = "224"
                                ' 4V uses the same key and label as in the minor branch but starts
                                ' at leaf 241, giving nine leaves.
                                .Item("od").Nodes.Add("4V", fMessage.StringWord(150))
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_1", fMessage.ChordName(241))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_1").Tag = "241"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_3", fMessage.ChordName(242))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_3").Tag = "242"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_5", fMessage.ChordName(243))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_5").Tag = "243"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_7", fMessage.ChordName(244))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_7").Tag = "244"
                                .Item("od").Nodes.Item("4V").Nodes.Add("7th4_5", fMessage.ChordName(245))
                                .Item("od").Nodes.Item("4V").Nodes.Item("7th4_5").Tag = "245"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4V_1", fMessage.ChordName(251))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4V_1").Tag = "251"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4_3", fMessage.ChordName(252))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4_3").Tag = "252"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4_5", fMessage.ChordName(253))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4_5").Tag = "253"
                                .Item("od").Nodes.Item("4V").Nodes.Add("9th4_7", fMessage.ChordName(254))
                                .Item("od").Nodes.Item("4V").Nodes.Item("9th4_7").Tag = "254"
                                ' Here 6V stops at leaf 284; the 291 to 294 leaves are added only
                                ' in the minor branch.
                                .Item("od").Nodes.Add("6V", fMessage.StringWord(151))
                                .Item("od").Nodes.Item("6V").Nodes.Add("6V_1", fMessage.ChordName(261))
                                .Item("od").Nodes.Item("6V").Nodes.Item("6V_1").Tag = "261"
                                .Item("od").Nodes.Item("6V").Nodes.Add("6V_3", fMessage.ChordName(262))
                                .Item("od").Nodes.Item("6V").Nodes.Item("6V_3").Tag = "262"
                                .Item("od").Nodes.Item("6V").Nodes.Add("6V_5", fMessage.ChordName(263))
                                .Item("od").Nodes.Item("6V").Nodes.Item("6V_5").Tag = "263"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_1", fMessage.ChordName(271))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_1").Tag = "271"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_3", fMessage.ChordName(272))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_3").Tag = "272"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_5", fMessage.ChordName(273))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_5").Tag = "273"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_7", fMessage.ChordName(274))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_7").Tag = "274"
                                .Item("od").Nodes.Item("6V").Nodes.Add("7th6_5", fMessage.ChordName(275))
                                .Item("od").Nodes.Item("6V").Nodes.Item("7th6_5").Tag = "275"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6V_1", fMessage.ChordName(281))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6V_1").Tag = "281"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6_3", fMessage.ChordName(282))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6_3").Tag = "282"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6_5", fMessage.ChordName(283))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6_5").Tag = "283"
                                .Item("od").Nodes.Item("6V").Nodes.Add("9th6_7", fMessage.ChordName(284))
                                .Item("od").Nodes.Item("6V").Nodes.Item("9th6_7").Tag = "284"
                                ' In major mode VI_3 gets a second leaf, 302, after 301, so the
                                ' group and its first child again share the key VI_3.
                                .Item("od").Nodes.Add("VI_3", fMessage.StringWord(154))
                                .Item("od").Nodes.Item("VI_3").Nodes.Add("VI_3", fMessage.ChordName(301))
                                .Item("od").Nodes.Item("VI_3").Nodes.Item("VI_3").Tag = "301"
                                .Item("od").Nodes.Item("VI_3").Nodes.Add("mVI_3", fMessage.ChordName(302))
                                .Item("od").Nodes.Item("VI_3").Nodes.Item("mVI_3").Tag = "302"
                            End If

                        End If
                        ' The m top-level group is built only for major keys. For minor keys none
                        ' of this block runs and no m node exists, and no line outside this If
                        ' looks m up.
                        If IsMinor = False Then
                            ' Creates m and its first nine subgroups. The later greater-than-3
                            ' block adds to m by key and depends on this block having run first,
                            ' which holds because any value above 3 is also above 1.
                            If EntryValue > 1 Then
                                ' m is labelled StringWord(121).
                                .Add("m", fMessage.StringWord(121))
                                .Item("m").Nodes.Add("m2", fMessage.StringWord(129))
                                ' Nodes("m2") is the default-property shorthand for
                                ' Nodes.Item("m2"). From here on the method uses the shorter form,
                                ' which does the same key lookup and gives the same Nothing for an
                                ' unknown key.
                                .Item("m").Nodes("m2").Nodes.Add("m2_1", fMessage.ChordName(501))
                                .Item("m").Nodes("m2").Nodes("m2_1").Tag = "501"
                                .Item("m").Nodes("m2").Nodes.Add("m2_3", fMessage.ChordName(502))
                                .Item("m").Nodes("m2").Nodes("m2_3").Tag = "502"
                                .Item("m").Nodes.Add("m4", fMessage.StringWord(130))
                                .Item("m").Nodes("m4").Nodes.Add("m4_1", fMessage.ChordName(511))
                                .Item("m").Nodes("m4").Nodes("m4_1").Tag = "511"
                                .Item("m").Nodes("m4").Nodes.Add("m4_3", fMessage.ChordName(512))
                                .Item("m").Nodes("m4").Nodes("m4_3").Tag = "512"
                                .Item("m").Nodes("m4").Nodes.Add("m4_5", fMessage.ChordName(513))
                                .Item("m").Nodes("m4").Nodes("m4_5").Tag = "513"
                                ' m6 has a single leaf, 521.
                                .Item("m").Nodes.Add("m6", fMessage.StringWord(131))
                                .Item("m").Nodes("m6").Nodes.Add("m6_1", fMessage.ChordName(521))
                                .Item("m").Nodes("m6").Nodes("m6_1").Tag = "521"
                                .Item("m").Nodes.Add("m7th2", fMessage.StringWord(132))
                                .Item("m").Nodes("m7th2").Nodes.Add("m7th2_1", fMessage.ChordName(531))
                                .Item("m").Nodes("m7th2").Nodes("m7th2_1").Tag = "531"
                                .Item("m").Nodes("m7th2").Nodes.Add("m7th2_3", fMessage.ChordName(532))
                                .Item("m").Nodes("m7th2").Nodes("m7th2_3").Tag = "532"
                                .Item("m").Nodes("m7th2").Nodes.Add("m7th2_5", fMessage.ChordName(533))
                                .Item("m").Nodes("m7th2").Nodes("m7th2_5").Tag = "533"
                                .Item("m").Nodes("m7th2").Nodes.Add("m7th2_7", fMessage.ChordName(534))
                                .Item("m").Nodes("m7th2").Nodes("m7th2_7").Tag = "534"
                                .Item("m").Nodes.Add("m7th4", fMessage.StringWord(133))
                                .Item("m").Nodes("m7th4").Nodes.Add("m7th4_1", fMessage.ChordName(541))
                                .Item("m").Nodes("m7th4").Nodes("m7th4_1").Tag = "541"
                                .Item("m").Nodes("m7th4").Nodes.Add("m7th4_3", fMessage.ChordName(542))
                                .Item("m").Nodes("m7th4").Nodes("m7th4_3").Tag = "542"
                                .Item("m").Nodes("m7th4").Nodes.Add("m7th4_5", fMessage.ChordName(543))
                                .Item("m").Nodes("m7th4").Nodes("m7th4_5").Tag = "543"
                                .Item("m").Nodes("m7th4").Nodes.Add("m7th4_7", fMessage.ChordName(544))
                                .Item("m").Nodes("m7th4").Nodes("m7th4_7").Tag = "544"
                                .Item("m").Nodes.Add("m9th", fMessage.StringWord(134))
                                .Item("m").Nodes("m9th").Nodes.Add("m9th_1", fMessage.ChordName(551))
                                .Item("m").Nodes("m9th").Nodes("m9th_1").Tag = "551"
                                .Item("m").Nodes("m9th").Nodes.Add("m9th_3", fMessage.ChordName(552))
                                .Item("m").Nodes("m9th").Nodes("m9th_3").Tag = "552"
                                .Item("m").Nodes("m9th").Nodes.Add("m9th_5", fMessage.ChordName(553))
                                .Item("m").Nodes("m9th").Nodes("m9th_5").Tag = "553"
                                .Item("m").Nodes("m9th").Nodes.Add("m9th_7", fMessage.ChordName(554))
                                .Item("m").Nodes("m9th").Nodes("m9th_7").Tag = "554"
                                .Item("m").Nodes.Add("m9th5", fMessage.StringWord(135))
                                .Item("m").Nodes("m9th5").Nodes.Add("m9th5_1", fMessage.ChordName(561))
                                .Item("m").Nodes("m9th5").Nodes("m9th5_1").Tag = "561"
                                .Item("m").Nodes("m9th5").Nodes.Add("m9th5_3", fMessage.ChordName(562))
                                .Item("m").Nodes("m9th5").Nodes("m9th5_3").Tag = "562"
                                .Item("m").Nodes("m9th5").Nodes.Add("m9th5_5", fMessage.ChordName(563))
                                .Item("m").Nodes("m9th5").Nodes("m9th5_5").Tag = "563"
                                .Item("m").Nodes("m9th5").Nodes.Add("m9th5_7", fMessage.ChordName(564))
                                .Item("m").Nodes("m9th5").Nodes("m9th5_7").Tag = "564"
                                ' The label index jumps here: m7th5- uses StringWord(140) while
                                ' m9th5- below uses 136. Label indexes do not follow display
                                ' order, so each StringWord call has to stay with its own group
                                ' when lines are moved.
                                .Item("m").Nodes.Add("m7th5-", fMessage.StringWord(140))
                                .Item("m").Nodes("m7th5-").Nodes.Add("m7th5-_1", fMessage.ChordName(571))
                                .Item("m").Nodes("m7th5-").Nodes("m7th5-_1").Tag = "571"
                                .Item("m").Nodes("m7th5-").Nodes.Add("m7th5-_3", fMessage.ChordName(572))
                                .Item("m").Nodes("m7th5-").Nodes("m7th5-_3").Tag = "572"
                                .Item("m").Nodes("m7th5-").Nodes.Add("m7th5-_5", fMessage.ChordName(573))
                                .Item("m").Nodes("m7th5-").Nodes("m7th5-_5").Tag = "573"
                                .Item("m").Nodes("m7th5-").Nodes.Add("m7th5-_7", fMessage.ChordName(574))
                                .Item("m").Nodes("m7th5-").Nodes("m7th5-_7").Tag = "574"
                                .Item("m").Nodes("m7th5-").Nodes.Add("m7th5_-_5", fMessage.ChordName(575))
                                .Item("m").Nodes("m7th5-").Nodes("m7th5_-_5").Tag = "575"
                                ' m9th5- has three leaves, 581 to 583.
                                .Item("m").Nodes.Add("m9th5-", fMessage.StringWord(136))
                                .Item("m").Nodes("m9th5-").Nodes.Add("m9th5-_3", fMessage.ChordName(581))
                                .Item("m").Nodes("m9th5-").Nodes("m9th5-_3").Tag = "581"
                                .Item("m").Nodes("m9th5-").Nodes.Add("m9th5-_5", fMessage.ChordName(582))
                                .Item("m").Nodes("m9th5-").Nodes("m9th5-_5").Tag = "582"
                                .Item("m").Nodes("m9th5-").Nodes.Add("m9th5-_7", fMessage.ChordName(583))
                                .Item("m").Nodes("m9th5-").Nodes("m9th5-_7").Tag = "583"
                            End If
                            ' When EntryValue exceeds 3, two more m subgroups, m4V and m6V, are
                            ' inserted after m9th5-. They come before m-II and mIV_, which the
                            ' greater-than-1 block at the end of this If adds afterwards.
                            If EntryValue > 3 Then
                                ' m4V has four leaves, 601 to 604.
                                .Item("m").Nodes.Add("m4V", fMessage.StringWord(152))
                                .Item("m").Nodes("m4V").Nodes.Add("m9th4V_1", fMessage.ChordName(601))
                                .Item("m").Nodes("m4V").Nodes("m9th4V_1").Tag = "601"
                                .Item("m").Nodes("m4V").Nodes.Add("m9th4V_3", fMessage.ChordName(602))
                                .Item("m").Nodes("m4V").Nodes("m9th4V_3").Tag = "602"
                                .Item("m").Nodes("m4V").Nodes.Add("m9th4V_5", fMessage.ChordName(603))
                                .Item("m").Nodes("m4V").Nodes("m9th4V_5").Tag = "603"
                                .Item("m").Nodes("m4V").Nodes.Add("m9th4V_7", fMessage.ChordName(604))
                                .Item("m").Nodes("m4V").Nodes("m9th4V_7").Tag = "604"
                                ' m6V holds 16 leaves: 611 to 613, 621 to 625, 631 to 634 and 641
                                ' to 644.
                                .Item("m").Nodes.Add("m6V", fMessage.StringWord(153))
                                .Item("m").Nodes("m6V").Nodes.Add("m6V_1", fMessage.ChordName(611))
                                .Item("m").Nodes("m6V").Nodes("m6V_1").Tag = "611"
                                .Item("m").Nodes("m6V").Nodes.Add("m6V_3", fMessage.ChordName(612))
                                .Item("m").Nodes("m6V").Nodes("m6V_3").Tag = "612"
                                .Item("m").Nodes("m6V").Nodes.Add("m6V_5", fMessage.ChordName(613))
                                .Item("m").Nodes("m6V").Nodes("m6V_5").Tag = "613"
                                .Item("m").Nodes("m6V").Nodes.Add("m7th6V_1", fMessage.ChordName(621))
                                .Item("m").Nodes("m6V").Nodes("m7th6V_1").Tag = "621"
                                .Item("m").Nodes("m6V").Nodes.Add("m7th6V_3", fMessage.ChordName(622))
                                .Item("m").Nodes("m6V").Nodes("m7th6V_3").Tag = "622"
                                .Item("m").Nodes("m6V").Nodes.Add("m7th6V_5", fMessage.ChordName(623))
                                .Item("m").Nodes("m6V").Nodes("m7th6V_5").Tag = "623"
                                .Item("m").Nodes("m6V").Nodes.Add("m7th6V_7", fMessage.ChordName(624))
                                .Item("m").Nodes("m6V").Nodes("m7th6V_7").Tag = "624"
                                .Item("m").Nodes("m6V").Nodes.Add("m7th6_5", fMessage.ChordName(625))
                                .Item("m").Nodes("m6V").Nodes("m7th6_5").Tag = "625"
                                .Item("m").Nodes("m6V").Nodes.Add("m9th6V_1", fMessage.ChordName(631))
                                .Item("m").Nodes("m6V").Nodes("m9th6V_1").Tag = "631"
                                .Item("m").Nodes("m6V").Nodes.Add("m9th6V_3", fMessage.ChordName(632))
                                .Item("m").Nodes("m6V").Nodes("m9th6V_3").Tag = "632"
                                .Item("m").Nodes("m6V").Nodes.Add("m9th6V_5", fMessage.ChordName(633))
                                .Item("m").Nodes("m6V").Nodes("m9th6V_5").Tag = "633"
                                .Item("m").Nodes("m6V").Nodes.Add("m9th6V_7", fMessage.ChordName(634))
                                .Item("m").Nodes("m6V").Nodes("m9th6V_7").Tag = "634"
                                .Item("m").Nodes("m6V").Nodes.Add("mm9th6V_1", fMessage.ChordName(641))
                                .Item("m").Nodes("m6V").Nodes("mm9th6V_1").Tag = "641"
                                .Item("m").Nodes("m6V").Nodes.Add("mm9th6V_3", fMessage.ChordName(642))
                                .Item("m").Nodes("m6V").Nodes("mm9th6V_3").Tag = "642"
                                .Item("m").Nodes("m6V").Nodes.Add("mm9th6V_5", fMessage.ChordName(643))
                                .Item("m").Nodes("m6V").Nodes("mm9th6V_5").Tag = "643"
                                .Item("m").Nodes("m6V").Nodes.Add("mm9th6V_7", fMessage.ChordName(644))
                                .Item("m").Nodes("m6V").Nodes("mm9th6V_7").Tag = "644"
                            End If
                            ' A second greater-than-1 test, kept apart from the first so that m-II
                            ' and mIV_ come after m4V and m6V when those exist. Merging it into
                            ' the earlier block would change their position among m's children.
                            If EntryValue > 1 Then
                                ' m-II holds two leaves, 651 and 652.
                                .Item("m").Nodes.Add("m-II", fMessage.StringWord(137))
                                .Item("m").Nodes("m-II").Nodes.Add("m-2_1", fMessage.ChordName(651))
                                .Item("m").Nodes("m-II").Nodes("m-2_1").Tag = "651"
                                .Item("m").Nodes("m-II").Nodes.Add("m-2_3", fMessage.ChordName(652))
                                .Item("m").Nodes("m-II").Nodes("m-2_3").Tag = "652"
                                ' mIV_ holds two leaves, 661 and 662.
                                .Item("m").Nodes.Add("mIV_", fMessage.StringWord(138))
                                .Item("m").Nodes("mIV_").Nodes.Add("m46_1", fMessage.ChordName(661))
                                .Item("m").Nodes("mIV_").Nodes("m46_1").Tag = "661"
                                .Item("m").Nodes("mIV_").Nodes.Add("m446_1", fMessage.ChordName(662))
                                .Item("m").Nodes("mIV_").Nodes("m446_1").Tag = "662"
                            End If
                        End If
                        ' others is created only when EntryValue exceeds 1. Every later lookup of
                        ' others sits inside a greater-than-1 or greater-than-3 test, so
                        ' Item("others") never runs when the node is absent.
                        If EntryValue > 1 Then
                            .Add("others", fMessage.StringWord(122))
                        End If
                        ' Minor-only members of others are added first. For minor keys, -II, +IV7
                        ' and (above EntryValue 3) +I+IV therefore come before IV+6.
                        If IsMinor = True Then
                            If EntryValue > 1 Then
                                ' -II holds leaves 311 and 312; +IV7 below holds 321 to 324.
                                .Item("others").Nodes.Add("-II", fMessage.StringWord(141))
                                .Item("others").Nodes("-II").Nodes.Add("-2", fMessage.ChordName(311))
                                .Item("others").Nodes("-II").Nodes("-2").Tag = "311"
                                .Item("others").Nodes("-II").Nodes.Add("-2_3", fMessage.ChordName(312))
                                .Item("others").Nodes("-II").Nodes("-2_3").Tag = "312"
                                .Item("others").Nodes.Add("+IV7", fMessage.StringWord(144))
                                .Item("others").Nodes("+IV7").Nodes.Add("7th+4_1", fMessage.ChordName(321))
                                .Item("others").Nodes("+IV7").Nodes("7th+4_1").Tag = "321"
                                .Item("others").Nodes("+IV7").Nodes.Add("7th+4_3", fMessage.ChordName(322))
                                .Item("others").Nodes("+IV7").Nodes("7th+4_3").Tag = "322"
                                .Item("others").Nodes("+IV7").Nodes.Add("7th+4_5", fMessage.ChordName(323))
                                .Item("others").Nodes("+IV7").Nodes("7th+4_5").Tag = "323"
                                .Item("others").Nodes("+IV7").Nodes.Add("7th+4_7", fMessage.ChordName(324))
                                .Item("others").Nodes("+IV7").Nodes("7th+4_7").Tag = "324"
                            End If
                            ' +I+IV is built only for minor keys above EntryValue 3 and holds 351
                            ' and 352.
                            If EntryValue > 3 Then
                                .Item("others").Nodes.Add("+I+IV", fMessage.StringWord(142))
                                .Item("others").Nodes("+I+IV").Nodes.Add("+1", fMessage.ChordName(351))
                                .Item("others").Nodes("+I+IV").Nodes("+1").Tag = "351"
                                .Item("others").Nodes("+I+IV").Nodes.Add("+4", fMessage.ChordName(352))
                                .Item("others").Nodes("+I+IV").Nodes("+4").Tag = "352"
                            End If
                        End If
                        ' IV+6 is added for both major and minor keys above EntryValue 1, with
                        ' leaves 331 and 332. For major keys at EntryValue 2 or 3 it is the only
                        ' child of others.
                        If EntryValue > 1 Then
                            .Item("others").Nodes.Add("IV+6", fMessage.StringWord(143))
                            .Item("others").Nodes("IV+6").Nodes.Add("4+6", fMessage.ChordName(331))
                            .Item("others").Nodes("IV+6").Nodes("4+6").Tag = "331"
                            .Item("others").Nodes("IV+6").Nodes.Add("4+64", fMessage.ChordName(332))
                            .Item("others").Nodes("IV+6").Nodes("4+64").Tag = "332"
                        End If
                        ' These are the greater-than-3 additions to others. The first line adds a
                        ' third leaf, 341, to IV+6, which the block above created under the weaker
                        ' greater-than-1 test. Moving this block ahead of that one would make the
                        ' IV+6 lookup return Nothing.
                        If EntryValue > 3 Then
                            .Item("others").Nodes("IV+6").Nodes.Add("7th_I", fMessage.ChordName(341))
                            .Item("others").Nodes("IV+6").Nodes("7th_I").Tag = "341"
                            ' I7, III, VI7 and VII follow IV+6 and are built the same way for
                            ' major and minor keys; I7 holds 361 to 364.
                            .Item("others").Nodes.Add("I7", fMessage.StringWord(155))
                            .Item("others").Nodes("I7").Nodes.Add("7th1_1", fMessage.ChordName(361))
                            .Item("others").Nodes("I7").Nodes("7th1_1").Tag = "361"
                            .Item("others").Nodes("I7").Nodes.Add("7th1_3", fMessage.ChordName(362))
                            .Item("others").Nodes("I7").Nodes("7th1_3").Tag = "362"
                            .Item("others").Nodes("I7").Nodes.Add("7th1_5", fMessage.ChordName(363))
                            .Item("others").Nodes("I7").Nodes("7th1_5").Tag = "363"
                            .Item("others").Nodes("I7").Nodes.Add("7th1_7", fMessage.ChordName(364))
                            .Item("others").Nodes("I7").Nodes("7th1_7").Tag = "364"
                            ' III has five leaves: 371, then 372 to 375.
                            .Item("others").Nodes.Add("III", fMessage.StringWord(156))
                            .Item("others").Nodes("III").Nodes.Add("3_1", fMessage.ChordName(371))
                            .Item("others").Nodes("III").Nodes("3_1").Tag = "371"
                            .Item("others").Nodes("III").Nodes.Add("7th3_1", fMessage.ChordName(372))
                            .Item("others").Nodes("III").Nodes("7th3_1").Tag = "372"
                            .Item("others").Nodes("III").Nodes.Add("7th3_3", fMessage.ChordName(373))
                            .Item("others").Nodes("III").Nodes("7th3_3").Tag = "373"
                            .Item("others").Nodes("III").Nodes.Add("7th3_5", fMessage.ChordName(374))
                            .Item("others").Nodes("III").Nodes("7th3_5").Tag = "374"
                            .Item("others").Nodes("III").Nodes.Add("7th3_7", fMessage.ChordName(375))
                            .Item("others").Nodes("III").Nodes("7th3_7").Tag = "375"
                            ' Key 7th6_5 here repeats a key used under od's 6V subgroup. The two
                            ' nodes live in different collections, so each lookup through its own
                            ' parent finds the right node.
                            .Item("others").Nodes.Add("VI7", fMessage.StringWord(157))
                            .Item("others").Nodes("VI7").Nodes.Add("7th6_1", fMessage.ChordName(381))
                            .Item("others").Nodes("VI7").Nodes("7th6_1").Tag = "381"
                            .Item("others").Nodes("VI7").Nodes.Add("7th6_3", fMessage.ChordName(382))
                            .Item("others").Nodes("VI7").Nodes("7th6_3").Tag = "382"
                            .Item("others").Nodes("VI7").Nodes.Add("7th6_5", fMessage.ChordName(383))
                            .Item("others").Nodes("VI7").Nodes("7th6_5").Tag = "383"
                            .Item("others").Nodes("VI7").Nodes.Add("7th6_7", fMessage.ChordName(384))
                            .Item("others").Nodes("VI7").Nodes("7th6_7").Tag = "384"
                            ' VII is the last group added and holds 391 to 395. Example for minor
                            ' keys with EntryValue 4: others then has eight children in the order
                            ' -II, +IV7, +I+IV, IV+6, I7, III, VI7, VII, and the top level reads
                            ' std, 79th, dd, od, others.
                            .Item("others").Nodes.Add("VII", fMessage.StringWord(158))
                            .Item("others").Nodes("VII").Nodes.Add("7_1", fMessage.ChordName(391))
                            .Item("others").Nodes("VII").Nodes("7_1").Tag = "391"
                            .Item("others").Nodes("VII").Nodes.Add("7th7_1", fMessage.ChordName(392))
                            .Item("others").Nodes("VII").Nodes("7th7_1").Tag = "392"
                            .Item("others").Nodes("VII").Nodes.Add("7th7_3", fMessage.ChordName(393))
                            .Item("others").Nodes("VII").Nodes("7th7_3").Tag = "393"
                            .Item("others").Nodes("VII").Nodes.Add("7th7_5", fMessage.ChordName(394))
                            .Item("others").Nodes("VII").Nodes("7th7_5").Tag = "394"
                            .Item("others").Nodes("VII").Nodes.Add("7th7_7", fMessage.ChordName(395))
                            .Item("others").Nodes("VII").Nodes("7th7_7").Tag = "395"
                        End If
                    End With

            End Select
        End With

    End Sub

End Class

' Rebuilds the chord-selection tree in trvChord, and how many groups it shows depends on
' LightEntryValue. The tree always gets a "std" root with a basic group of five chords. Higher
' LightEntryValue levels add more groups, each nested inside the previous check. All visible text
' comes from fMessage, and each chord leaf carries its chord number in Tag.
Partial Public Class dlgNew
    Inherits System.Windows.Forms.Form

    Private Sub FreeChangeTreeView()

        ' Clearing first matters because TreeNodeCollection accepts duplicate keys, and Item(key)
        ' returns only the first match. Without it, each rebuild would stack a second copy of
        ' every group.
        trvChord.Nodes.Clear()

        With trvChord.Nodes

            ' Later lines reach each group by chaining Item lookups on the string keys added here.
            ' A renamed key therefore has to change in every chained lookup that follows.
            .Add("std", fMessage.StringWord(114))
            .Item("std").Nodes.Add("b1", fMessage.StringWord(115))

            ' The Tag string always equals the number passed to ChordName, not the digits in the
            ' node key. For example, key "4_1" is tagged "3", and "5_1" is tagged "4". Code that
            ' reads the selection should use Tag, not the key.
            .Item("std").Nodes.Item("b1").Nodes.Add("1_1", fMessage.ChordName(1))
            .Item("std").Nodes.Item("b1").Nodes.Item("1_1").Tag = "1"
            .Item("std").Nodes.Item("b1").Nodes.Add("2_1", fMessage.ChordName(2))
            .Item("std").Nodes.Item("b1").Nodes.Item("2_1").Tag = "2"
            .Item("std").Nodes.Item("b1").Nodes.Add("4_1", fMessage.ChordName(3))
            .Item("std").Nodes.Item("b1").Nodes.Item("4_1").Tag = "3"
            .Item("std").Nodes.Item("b1").Nodes.Add("5_1", fMessage.ChordName(4))
            .Item("std").Nodes.Item("b1").Nodes.Item("5_1").Tag = "4"
            .Item("std").Nodes.Item("b1").Nodes.Add("6_1", fMessage.ChordName(5))
            .Item("std").Nodes.Item("b1").Nodes.Item("6_1").Tag = "5"

            ' Each level here includes everything from the levels below it. For example, a
            ' LightEntryValue of 2 gives "std" with b1, b3 and b5, plus "79th" holding only 7th5.
            ' A value of 0 or less leaves just "std" with b1.
            If (LightEntryValue > 0) Then
                .Item("std").Nodes.Add("b3", fMessage.StringWord(116))
                .Item("std").Nodes.Item("b3").Nodes.Add("1_3", fMessage.ChordName(11))
                .Item("std").Nodes.Item("b3").Nodes.Item("1_3").Tag = "11"
                .Item("std").Nodes.Item("b3").Nodes.Add("2_3", fMessage.ChordName(12))
                .Item("std").Nodes.Item("b3").Nodes.Item("2_3").Tag = "12"
                .Item("std").Nodes.Item("b3").Nodes.Add("4_3", fMessage.ChordName(13))
                .Item("std").Nodes.Item("b3").Nodes.Item("4_3").Tag = "13"
                .Item("std").Nodes.Item("b3").Nodes.Add("5_3", fMessage.ChordName(14))
                .Item("std").Nodes.Item("b3").Nodes.Item("5_3").Tag = "14"
                ' Because the condition is constant, the b5 group appears whenever b3 does.
                If True Then
                    .Item("std").Nodes.Add("b5", fMessage.StringWord(117))
                    .Item("std").Nodes.Item("b5").Nodes.Add("1_5", fMessage.ChordName(21))
                    .Item("std").Nodes.Item("b5").Nodes.Item("1_5").Tag = "21"
                    .Item("std").Nodes.Item("b5").Nodes.Add("4_5", fMessage.ChordName(22))
                    .Item("std").Nodes.Item("b5").Nodes.Item("4_5").Tag = "22"
                    .Item("std").Nodes.Item("b5").Nodes.Add("5_5", fMessage.ChordName(23))
                    .Item("std").Nodes.Item("b5").Nodes.Item("5_5").Tag = "23"

                    If LightEntryValue > 1 Then
                        ' This is a second top-level root beside "std", added through the outer
                        ' With collection. Its groups use word 123 and word 119 as captions, so
                        ' the root's own caption number is not shared with them.
                        .Add("79th", fMessage.StringWord(118))
                        .Item("79th").Nodes.Add("7th5", fMessage.StringWord(123))
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_1", fMessage.ChordName(31))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_1").Tag = "31"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_3", fMessage.ChordName(32))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_3").Tag = "32"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_5", fMessage.ChordName(33))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_5").Tag = "33"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_7", fMessage.ChordName(34))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_7").Tag = "34"
                        ' The keys "7th__3" and "7th__5" use a double underscore, while their tags
                        ' continue the sequence as "35" and "36".
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th__3", fMessage.ChordName(35))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th__3").Tag = "35"
                        .Item("79th").Nodes.Item("7th5").Nodes.Add("7th__5", fMessage.ChordName(36))
                        .Item("79th").Nodes.Item("7th5").Nodes.Item("7th__5").Tag = "36"

                        If LightEntryValue > 2 Then
                            ' This group is added only above level 2, and it sits under "79th" as
                            ' a sibling of 7th5.
                            .Item("79th").Nodes.Add("9th", fMessage.StringWord(119))
                            .Item("79th").Nodes.Item("9th").Nodes.Add("9th5_1", fMessage.ChordName(91))
                            .Item("79th").Nodes.Item("9th").Nodes.Item("9th5_1").Tag = "91"
                            .Item("79th").Nodes.Item("9th").Nodes.Add("9th__3", fMessage.ChordName(92))
                            .Item("79th").Nodes.Item("9th").Nodes.Item("9th__3").Tag = "92"
                            .Item("79th").Nodes.Item("9th").Nodes.Add("9th__5", fMessage.ChordName(93))
                            .Item("79th").Nodes.Item("9th").Nodes.Item("9th__5").Tag = "93"
                            .Item("79th").Nodes.Item("9th").Nodes.Add("9th__7", fMessage.ChordName(94))
                            .Item("79th").Nodes.Item("9th").Nodes.Item("9th__7").Tag = "94"
                        End If
                    End If
                End If
            End If

        End With

    End Sub

End Class

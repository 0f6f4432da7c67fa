Partial Public Class Chord

    Public Sub InitChordCollection(ByVal flag As Short)

        ' Flag 0 clears both lists, 1 only the major list, 2 only the minor list; any other value
        ' leaves both unchanged.
        Select Case flag
            Case 0
                colChordsMJ.Clear()
                colChordsMn.Clear()
            Case 1
                colChordsMJ.Clear()
            Case 2
                colChordsMn.Clear()
        End Select
    End Sub

    Public Function GetChord(ByVal ChordIndex As String) As Chord
        ' Codes above 1000 are looked up in the minor list and all others in the major list. The
        ' string is used as a collection key, not a position, and must parse as a whole number or
        ' CInt throws.
        If CInt(ChordIndex) > 1000 Then
            Return colChordsMn(ChordIndex)
        Else
            Return colChordsMJ(ChordIndex)
        End If
    End Function

    ''' <summary>
    ''' Index is a 1-based position in the list chosen by the area's key, so the valid range is 1 to
    ''' ChordCount(Area).
    ''' </summary>
    Public Function GetChord(ByVal Index As Integer, ByVal Area As Integer) As Chord
        If Score.IsMinor(Area) Then
            Return colChordsMn(Index)
        Else
            Return colChordsMJ(Index)
        End If
    End Function

    Public Function GetChord(ByVal Index As Integer, ByVal IsMinor As Boolean) As Chord
        If IsMinor Then
            Return colChordsMn(Index)
        Else
            Return colChordsMJ(Index)
        End If
    End Function

    Public Function ChordCount(ByVal Area As Integer) As Integer
        If Score.IsMinor(Area) Then
            Return colChordsMn.Count
        Else
            Return colChordsMJ.Count
        End If
    End Function
    Public Function ChordCount(ByVal IsMinor As Boolean) As Integer
        If IsMinor Then
            Return colChordsMn.Count
        Else
            Return colChordsMJ.Count
        End If
    End Function
    ''' <summary>
    ''' Maps a 1-based position in the area's list to that chord's Index value.
    ''' </summary>
    Public Function ChordIndex(ByVal Index As Integer, ByVal Area As Integer) As String
        If Score.IsMinor(Area) Then
            Return colChordsMn(Index).Index
        Else
            Return colChordsMJ(Index).Index
        End If

    End Function


    ''' <summary>
    ''' The chord table, one row per chord family, written for C as the tonic in both modes:
    ''' root name, quality (see Intervals), Group, Cadenza (1 T, 2 S, 3 D), then one entry per chord
    ''' as index/bass, the bass being the member 1, 3, 5 or 7 and a trailing "n" marking the root
    ''' omitted. Minor-key chords carry the index + 1000.
    ''' </summary>
    Private Shared ReadOnly ChordTable() As String = {
        "C M 1 1 1/1 11/3", "C M 1 3 21/5", "D m 1 2 2/1 12/3", "F M 1 2 3/1 13/3 22/5",
        "G M 1 3 4/1 14/3 23/5", "A m 1 1 5/1",
        "G 7 2 3 31/1 32/3 33/5 34/7 35/3n 36/5n", "D m7 3 2 41/1 42/3 43/5 44/7",
        "F M7 4 2 51/1 52/3 53/5 54/7", "G 9 5 3 91/1 92/3n 93/5n 94/7n",
        "D M 7 2 101/1 102/3 103/5", "D 7 7 2 111/1 112/3 113/5 114/7 115/5n",
        "D 9 7 2 121/1 122/3n 123/5n 124/7n",
        "A M 8 3 201/1 202/3 203/5", "A 7 8 3 211/1 212/3 213/5 214/7 215/5n",
        "A b9 8 3 221/1 222/3n 223/5n 224/7n",
        "C 7 9 3 241/1 242/3 243/5 244/7 245/5n", "C 9 9 3 251/1 252/3n 253/5n 254/7n",
        "E M 10 3 261/1 262/3 263/5", "E 7 10 3 271/1 272/3 273/5 274/7 275/5n",
        "E b9 10 3 281/1 282/3n 283/5n 284/7n",
        "A m 11 1 301/3", "Ab M 11 1 302/3",
        "F 6 13 2 331/1 332/3", "C M7 13 1 341/1", "C M7 13 1 361/1 362/3 363/5 364/7",
        "E m 13 1 371/1", "E m7 13 1 372/1 373/3 374/5 375/7", "A m7 13 1 381/1 382/3 383/5 384/7",
        "B d 13 3 391/1", "B hd7 13 3 392/1 393/3 394/5 395/7",
        "D d 12 2 501/1 502/3", "F m 12 2 511/1 512/3 513/5", "Ab M 12 1 521/1",
        "D hd7 12 2 531/1 532/3 533/5 534/7", "F m7 12 2 541/1 542/3 543/5 544/7",
        "G b9 12 3 551/1 552/3n 553/5n 554/7n", "D b9 7 2 561/1 562/3n 563/5n 564/7n",
        "D 7b5 7 2 571/1 572/3 573/5 574/7 575/5n", "D b9b5 7 2 581/3n 582/5n 583/7n",
        "C b9 12 3 601/1 602/3n 603/5n 604/7n", "Eb M 12 3 611/1 612/3 613/5",
        "Eb 7 12 3 621/1 622/3 623/5 624/7 625/5n", "Eb 9 12 3 631/1 632/3n 633/5n 634/7n",
        "Eb b9 12 3 641/1 642/3n 643/5n 644/7n", "Db M 12 2 651/1 652/3", "F m6 12 2 661/1 662/3",
        "C m 1 1 1001/1 1011/3", "C m 1 3 1021/5", "D d 1 2 1002/1 1012/3",
        "F m 1 2 1003/1 1013/3 1022/5", "G M 1 3 1004/1 1014/3 1023/5", "Ab M 1 1 1005/1",
        "G 7 2 3 1031/1 1032/3 1033/5 1034/7 1035/3n 1036/5n", "D hd7 3 2 1041/1 1042/3 1043/5 1044/7",
        "F m7 4 2 1051/1 1052/3 1053/5 1054/7", "G b9 5 3 1091/1 1092/3n 1093/5n 1094/7n",
        "D M 7 2 1101/1 1102/3 1103/5", "D 7 7 2 1111/1 1112/3 1113/5 1114/7 1115/5n",
        "D b9 7 2 1121/1 1122/3n 1123/5n 1124/7n",
        "D 7b5 7 2 1131/1 1132/3 1133/5 1134/7 1135/5n", "D b9b5 7 2 1142/3n 1143/5n 1144/7n",
        "C M 9 3 1231/1 1232/3 1233/5", "C 7 9 3 1241/1 1242/3 1243/5 1244/7 1245/5n",
        "C b9 9 3 1251/1 1252/3n 1253/5n 1254/7n",
        "Eb M 10 3 1261/1 1262/3 1263/5", "Eb 7 10 3 1271/1 1272/3 1273/5 1274/7 1275/5n",
        "Eb 9 10 3 1281/1 1282/3n 1283/5n 1284/7n", "Eb b9 10 3 1291/1 1292/3n 1293/5n 1294/7n",
        "Ab M 11 1 1301/3",
        "Db M 13 2 1311/1 1312/3", "F 7 13 2 1321/1 1322/3 1323/5 1324/7", "F m6 13 2 1331/1 1332/3",
        "C m7 13 1 1341/1", "C M 13 1 1351/1", "F M 13 2 1352/1", "C m7 13 1 1361/1 1362/3 1363/5 1364/7",
        "Eb M 13 1 1371/1", "Eb M7 13 1 1372/1 1373/3 1374/5 1375/7",
        "Ab M7 13 1 1381/1 1382/3 1383/5 1384/7", "Bb M 13 3 1391/1", "Bb 7 13 3 1392/1 1393/3 1394/5 1395/7"}

    ''' <summary>
    ''' Makes the chord of Index from ChordTable and adds it under the key CStr(Index) to the major
    ''' list, or for Index &gt; 1000 to the minor list. An index that is no chord adds nothing and
    ''' returns False. A chord already in its list stays; Enabled 1 then sets its Enabled flag, 0
    ''' leaves it.
    ''' </summary>
    Public Function Load(ByVal Index As Integer, ByVal Enabled As Integer) As Boolean
        Dim colChords As Collection
        If Index > 1000 Then colChords = colChordsMn Else colChords = colChordsMJ
        If colChords.Contains(CStr(Index)) Then
            If Enabled <> 0 Then CType(colChords(CStr(Index)), Chord).cEnabled = True
            Return True
        End If

        For Each Row As String In ChordTable
            Dim Field() As String = Row.Split(" "c)
            For T As Integer = 4 To Field.Length - 1
                If Field(T).StartsWith(CStr(Index) & "/") Then
                    Dim NewChord As New Chord
                    ' Slot 1 root, 2 ninth, 3 third, 5 fifth, 6 added sixth, 7 seventh; slot 0 is
                    ' the bass. Note is the pitch class above the tonic and Position the scale
                    ' step (tonic = 1) that spells it; an empty slot keeps Note -1.
                    Dim Root As Short = StringToNumber(Field(0))
                    Dim RootStep As Short = "CDEFGAB".IndexOf(Field(0).Substring(0, 1))
                    Dim Bass As Short = CShort(Field(T).Substring(Field(T).IndexOf("/") + 1, 1))
                    Dim NoRoot As Boolean = Field(T).EndsWith("n")
                    Dim Suffix As String = "", NoRootSlot As Short, NoRootSuffix As String = ""
                    Dim Interval() As Short = Intervals(Field(1), Suffix, NoRootSlot, NoRootSuffix)
                    Dim PitchNames() As String = Split("C Db D Eb E F F# G Ab A Bb B")

                    With NewChord
                        .cIndex = CStr(Index)
                        .cName = fMessage.ChordName(Index)
                        .cInvert = (Bass - 1) \ 2
                        .cGroup = CShort(Field(2))
                        .cCadenza = CShort(Field(3))
                        .cEnabled = (Enabled <> 0)
                        .cMinor = (Index > 500 And Index < 1000)
                        For K As Integer = 1 To 8
                            ' Four parts leave out the root of an "n" chord and the fifth of a
                            ' ninth chord with its root.
                            If Interval(K) < 0 Or (K = 1 And NoRoot) Or (K = 5 And Interval(2) >= 0 And Not NoRoot) Then
                                .cNote(K) = -1
                            Else
                                .cNote(K) = (Root + Interval(K)) Mod 12
                                .cPosition(K) = (RootStep + K - 1) Mod 7 + 1
                            End If
                            If (K = 2 Or K = 6 Or K = 7) And Interval(K) >= 0 Then .cTensions += 1
                        Next
                        .cNote(0) = (Root + Interval(Bass)) Mod 12
                        .cPosition(0) = (RootStep + Bass - 1) Mod 7 + 1
                        ' A chord without its root is named after the chord its notes sound, so
                        ' G7 without G is Bdim.
                        If NoRoot Then
                            .cChordName1 = PitchNames((Root + Interval(NoRootSlot)) Mod 12)
                            .cChordName2 = NoRootSuffix
                        Else
                            .cChordName1 = Field(0)
                            .cChordName2 = Suffix
                        End If
                        If StringToNumber(.cChordName1) = .cNote(0) Then .cChordName3 = "" Else .cChordName3 = PitchNames(.cNote(0))
                    End With
                    colChords.Add(NewChord, CStr(Index))
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Semitones above the root for slots 0 to 8 of a quality (-1 = not in the chord), with its
    ''' name suffix and, for the forms without root, the slot and suffix that name the sounding
    ''' chord.
    ''' </summary>
    Private Shared Function Intervals(ByVal Quality As String, ByRef Suffix As String, ByRef NoRootSlot As Short, ByRef NoRootSuffix As String) As Short()
        Select Case Quality
            Case "M" : Suffix = "" : Return {-1, 0, -1, 4, -1, 7, -1, -1, -1}
            Case "m" : Suffix = "m" : Return {-1, 0, -1, 3, -1, 7, -1, -1, -1}
            Case "d" : Suffix = "dim" : Return {-1, 0, -1, 3, -1, 6, -1, -1, -1}
            Case "6" : Suffix = "6" : Return {-1, 0, -1, 4, -1, 7, 9, -1, -1}
            Case "m6" : Suffix = "m6" : Return {-1, 0, -1, 3, -1, 7, 9, -1, -1}
            Case "M7" : Suffix = "M7" : Return {-1, 0, -1, 4, -1, 7, -1, 11, -1}
            Case "m7" : Suffix = "m7" : Return {-1, 0, -1, 3, -1, 7, -1, 10, -1}
            Case "hd7" : Suffix = "m7(b5)" : Return {-1, 0, -1, 3, -1, 6, -1, 10, -1}
            Case "7" : Suffix = "7" : NoRootSlot = 3 : NoRootSuffix = "dim" : Return {-1, 0, -1, 4, -1, 7, -1, 10, -1}
            Case "7b5" : Suffix = "7(b5)" : NoRootSlot = 5 : NoRootSuffix = "7" : Return {-1, 0, -1, 4, -1, 6, -1, 10, -1}
            Case "9" : Suffix = "7(9)" : NoRootSlot = 3 : NoRootSuffix = "m7(b5)" : Return {-1, 0, 2, 4, -1, 7, -1, 10, -1}
            Case "b9" : Suffix = "7(b9)" : NoRootSlot = 3 : NoRootSuffix = "dim7" : Return {-1, 0, 1, 4, -1, 7, -1, 10, -1}
            Case Else : Suffix = "7(b9)" : NoRootSlot = 5 : NoRootSuffix = "7" : Return {-1, 0, 1, 4, -1, 6, -1, 10, -1} ' b9b5
        End Select
    End Function
End Class

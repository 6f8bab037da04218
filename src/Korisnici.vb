''' <summary>
''' Holds the built-in table of licensed users. All state lives in the shared members MKorisnici,
''' NSerBrojKrsnk and TMODUL, so every caller sees the same table after UzmiKorisnike runs.
''' </summary>
Module Korisnici

    ''' <summary>
    ''' Fills rows 0 to 88 of MKorisnici, using columns 1 to 8 only. Column 0 and any rows past 88
    ''' are never written here, so whatever they held before the call is left as it was. The second
    ''' bound of MKorisnici must allow index 88 and the third must allow index 8, or the first
    ''' assignment past the limit throws IndexOutOfRangeException and the remaining rows stay
    ''' unfilled.
    ''' </summary>
    Public Sub UzmiKorisnike()
        ' Sets the default serial before the Select. Case 0 has no body, and 2 and every value
        ' above 18 have no case, so all of them keep this default. Removing this line would leave
        ' those modules with whatever serial was set earlier.
        NSerBrojKrsnk = "6:4:;:"
        ' Select Case tests TMODUL against each arm and runs only the first arm that matches, so
        ' each arm here does one thing: it overwrites the default serial. For example, TMODUL = 9
        ' leaves NSerBrojKrsnk as "99347;". This block runs on every call, so calling
        ' UzmiKorisnike again after TMODUL changes replaces row 0's serial with the new module's
        ' value. Rows 1 to 88 are rewritten with the same literals as before.
        Select Case TMODUL
            ' An explicit Case 0 with no statements still ends the Select, so module 0 keeps the
            ' default set just above, just as an unlisted value does.
            Case 0
            ' Every serial in this block, the default included, is six characters long, while rows
            ' 1 to 88 store five-character values in column 2. So among the rows written here,
            ' only row 0 has a six-character column 2.
            Case 1 : NSerBrojKrsnk = "6::86;"
            ' There is no arm for 2, so TMODUL = 2 reaches End Select with the default still in
            ' place. Adding a Case 2 line here would change what row 0 stores for that module.
            Case 3 : NSerBrojKrsnk = "238<<:"
            Case 4 : NSerBrojKrsnk = "3239<:"
            Case 5 : NSerBrojKrsnk = "96;==:"
            Case 6 : NSerBrojKrsnk = "987<66"
            Case 7 : NSerBrojKrsnk = "997;<6"
            Case 8 : NSerBrojKrsnk = "5235::"
            Case 9 : NSerBrojKrsnk = "99347;"
            ' No two arms test the same value, so the order of the arms does not change the
            ' result. If a Case value were repeated, the later arm would never run, because the
            ' first match wins.
            Case 10 : NSerBrojKrsnk = "769<7="
            Case 11 : NSerBrojKrsnk = "6:6787"
            Case 12 : NSerBrojKrsnk = "6:346="
            Case 13 : NSerBrojKrsnk = "8:56:;"
            Case 14 : NSerBrojKrsnk = "85<=><"
            Case 15 : NSerBrojKrsnk = "9;67;?"
            Case 16 : NSerBrojKrsnk = "59;<;<"
            Case 17 : NSerBrojKrsnk = "878977"
            ' To give a module above 18 its own row 0 serial, add an arm for it before End Select.
            ' Without one, it gets the same serial as modules 0 and 2.
            Case 18 : NSerBrojKrsnk = "77789:"

        End Select
        Dim I, J, K
        ' Row 0 is written after the Select, so it always gets the serial chosen for the current
        ' TMODUL and never one left over from an earlier call.
        I = 0
        ' Row 0 is the only row whose serial depends on the installed module, and it takes
        ' NSerBrojKrsnk as it is at this moment. Reassigning NSerBrojKrsnk afterwards does not
        ' change the stored element. Its company and address columns are empty strings, so code
        ' reading columns 3 and 4 must accept "".
        MKorisnici(I, 1) = "B/UISZ" : MKorisnici(I, 2) = NSerBrojKrsnk : MKorisnici(I, 3) = "" : MKorisnici(I, 4) = "" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "1" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"

        ' Rows 1 to 3 also match row 0 in columns 7 and 8 ("1" and "2"). So the first four rows
        ' are identical in columns 6 to 8 and differ only in name, serial, company, address and
        ' limit.
        I = 1
        ' Rows 1 to 3 are, with row 0, the only ones whose column 6 flag is "1". Every row from 4
        ' to 88 stores "0" there.
        MKorisnici(I, 1) = "Fzwsq" : MKorisnici(I, 2) = "368;>" : MKorisnici(I, 3) = "Cgrkwgk" : MKorisnici(I, 4) = "Qcumxql(tyx" & ChrW(129) & "{s/DF" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "1" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"
        ' Row 2's limit "10" converts to 10. As text it sorts below both "100" in row 3, because a
        ' prefix is the smaller string, and "5", because '1' precedes '5'.
        I = 2
        ' Each row is one physical line of colon-separated statements that run left to right. If
        ' an assignment throws partway along, the row's earlier columns are already written and
        ' its later ones are not.
        MKorisnici(I, 1) = "Bfdghu" : MKorisnici(I, 2) = "6678:" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Kcyswyri)?" : MKorisnici(I, 5) = "10" : MKorisnici(I, 6) = "1" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"
        ' Row 3's column 3 is the same literal as row 2's, and it recurs in many later rows.
        ' Column 3 therefore cannot act as a unique key, and a lookup on it returns a group of
        ' rows.
        I = 3
        ' Rows 3, 6 and 7 are the only ones with a three-digit limit ("100", "200", "200"). Every
        ' other row uses one or two digits, so a two-character width does not fit these three.
        MKorisnici(I, 1) = "Ec0Ott{" : MKorisnici(I, 2) = "8346:" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Ftomhnv~j*<=" : MKorisnici(I, 5) = "100" : MKorisnici(I, 6) = "1" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"

        ' From row 4 on, column 6 is "0". Row 4's column 7 is also "0", as in rows 5, 40 to 42, 50
        ' to 58 and 71 to 73, which are the only rows storing "0" there. Its limit "25" occurs
        ' nowhere else. Numerically 25 < 200, but as text "25" > "200" is True.
        I = 4
        ' Rows 4 to 7, and rows 23 to 26 further down, hold placeholder addresses ("!" or "XXX")
        ' rather than empty strings, so a test for "" alone will not catch them.
        MKorisnici(I, 1) = "TXHXJQ" : MKorisnici(I, 2) = "43798" : MKorisnici(I, 3) = "Vodk" : MKorisnici(I, 4) = "!" : MKorisnici(I, 5) = "25" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"

        ' Row 5 has the same limit "5" as row 1 but different values in columns 6 to 8: "0", "0",
        ' "1" here against "1", "1", "2" in row 1. The flags, not the limit, separate the two
        ' groups.
        I = 5
        MKorisnici(I, 1) = "WGQIWG" : MKorisnici(I, 2) = "43799" : MKorisnici(I, 3) = "Ltl˘j|jq" : MKorisnici(I, 4) = "!" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        ' Row 6 is the only row whose column 7 is "2". It shares the largest limit, "200", with
        ' row 7.
        I = 6
        ' Column 7 is not limited to 0 and 1: this row stores "2", so readers must not treat the
        ' flag as a boolean.
        MKorisnici(I, 1) = "TKOZJX" : MKorisnici(I, 2) = "4379:" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "!" : MKorisnici(I, 5) = "200" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "2" : MKorisnici(I, 8) = "2"

        ' Row 21's column 1 begins with the whole of row 7's column 1. A StartsWith or Like
        ' "text*" match on row 7's value therefore also hits row 21; only an equality test keeps
        ' the two apart.
        I = 7
        ' Column 5 limits range from "5" to "200" and are strings. Compare them only after
        ' converting to a number, because as strings "100" sorts before "20" and "5" sorts after
        ' "200".
        MKorisnici(I, 1) = "CKUS" : MKorisnici(I, 2) = "4379;" : MKorisnici(I, 3) = "Sce" : MKorisnici(I, 4) = "!" : MKorisnici(I, 5) = "200" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"

        ' Row 8's column 1 ends with a ChrW piece. ChrW takes the UTF-16 code directly, so that
        ' character is the same on every machine and under every code page, unlike the typed
        ' characters described below.
        I = 8
        ' Several literals in this file contain non-ASCII characters typed directly, such as the
        ' ones in column 4 here. Their values depend on the source file being read with its
        ' current encoding. Re-saving the file in another encoding changes the stored text even
        ' though the source looks the same.
        MKorisnici(I, 1) = "BWWS%YHTXX+`\" & ChrW(152) : MKorisnici(I, 2) = "4379<" : MKorisnici(I, 3) = "Tgvzjzl" : MKorisnici(I, 4) = "[cjvjhhđtk+==A" : MKorisnici(I, 5) = "10" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' From row 8 on, column 8 switches between "1" and "2" in no order tied to the row number,
        ' so it must be read per row. The later "2" rows are 13 to 16, 45 and 54 to 57.
        I = 9
        MKorisnici(I, 1) = "GqPe" : MKorisnici(I, 2) = "4379=" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Dthwpg'9A" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        ' Column 1 of row 10 uses Chr(127) and no typed non-ASCII text, but column 4 contains a
        ' typed accented letter. So column 1 stays the same under any file encoding, while column
        ' 4 depends on it, as described for row 8.
        I = 10
        ' Chr(127) is in the ASCII range, so it gives the same character under any code page.
        MKorisnici(I, 1) = "Tmdrjx'{}" & Chr(127) & "ou|" : MKorisnici(I, 2) = "4379>" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Tvxfnîri)>D" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' Row 11's column 4 joins typed text, a ChrW piece and more typed text with &. Every part
        ' is a constant, so the stored string is the same on every call.
        I = 11
        ' Rows 11, 12 and 15 share the same opening characters in column 1. The rows differ only
        ' after the first few characters, so any lookup on this column needs a full-string
        ' comparison rather than a prefix.
        MKorisnici(I, 1) = "Lpmmlu}wm}" & Chr(127) & "‚|.\q" & Chr(127) & "vt†~ü" : MKorisnici(I, 2) = "437:5" : MKorisnici(I, 3) = "Tgvzjzl" : MKorisnici(I, 4) = "Utj$Qu}zn*Xm" & ChrW(129) & "o÷y÷s3EH67" : MKorisnici(I, 5) = "50" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' Row 12's column 3 value appears again in rows 68 and 78, so it is another company value
        ' shared by several rows.
        I = 12
        MKorisnici(I, 1) = "Lpmmlu}wm}" & Chr(127) & "‚r|x0€t…" & ChrW(136) & "5j`fZ" : MKorisnici(I, 2) = "437:6" : MKorisnici(I, 3) = "Pixpnt" : MKorisnici(I, 4) = "LWFMSOJQ)A<" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        ' Row 13's limit "80" occurs in no other row. Numerically it lies between 50 and 100, but
        ' as text "80" is greater than both "100" and "200", because '8' sorts after '1' and '2'.
        I = 13
        MKorisnici(I, 1) = "FwusUgr" : MKorisnici(I, 2) = "437:7" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Tcywpo'ojt7,>A=0" & ChrW(129) & "‡‡4w" & ChrW(136) & "E8K" : MKorisnici(I, 5) = "80" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"

        ' Row 14's column 1 has no Chr or ChrW pieces at all, so each of its non-ASCII characters
        ' comes from the source file's encoding.
        I = 14
        MKorisnici(I, 1) = "ITYEYYRW)N]a—be_1ach^ŢXjZ:d<lnsongwvny{i" : MKorisnici(I, 2) = "437:8" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Hlxvj&Z‚jll,A" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"

        ' Row 15's column 4 begins with its whole column 3 text. That column 3 value is shared
        ' with rows 16 and 72, so a substring search for it matches in both columns.
        I = 15
        MKorisnici(I, 1) = "Scfysu}wm}" & Chr(127) & "‚|.x0" & ChrW(129) & ChrW(129) & "†€C6ŠyŹH;`Ś" & ChrW(144) & "‚‰„" : MKorisnici(I, 2) = "437:9" : MKorisnici(I, 3) = "Dthw" : MKorisnici(I, 4) = "Dthwpun(|~l€‚‚p0BH" : MKorisnici(I, 5) = "50" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"


        ' Row 16 is the last row before row 45 whose column 8 is "2".
        I = 16
        MKorisnici(I, 1) = "Twveojh" : MKorisnici(I, 2) = "437::" : MKorisnici(I, 3) = "Dthw" : MKorisnici(I, 4) = "Dqqw%9" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"
        I = 17
        MKorisnici(I, 1) = "QCVGT&SQVK" : MKorisnici(I, 2) = "437:;" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Dkuot|srjx~wn.A" : MKorisnici(I, 5) = "50" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' In row 18's column 4, ChrW(160) and Chr(127) are both given by code. ChrW does not use a
        ' code page, and Chr(127) is below 128, so these two characters are the same on any
        ' machine.
        I = 18
        MKorisnici(I, 1) = "Ptgmsgjqsk+b‚yxö1_t†€…C8}ŚI‰‚‚M„†" & ChrW(144) & "—R" : MKorisnici(I, 2) = "437:<" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Eqevn" & ChrW(160) & "l(Lo~m" & Chr(127) & "wrq1FJ" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 19
        MKorisnici(I, 1) = "Biusuxvl~u" & Chr(127) : MKorisnici(I, 2) = "437:=" : MKorisnici(I, 3) = "Wtenj" : MKorisnici(I, 4) = "Tx1Vtqh(A" : MKorisnici(I, 5) = "50" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 20
        MKorisnici(I, 1) = "TMW$wk}q" & ChrW(131) & "sum" : MKorisnici(I, 2) = "437:>" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Éc}qftzsj*C" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        ' Row 21's column 4 places two Chr(127) calls side by side. The & operator adds nothing
        ' between them, so the stored text has two of that character in a row.
        I = 21
        MKorisnici(I, 1) = "CKUS%LLVRU^" : MKorisnici(I, 2) = "437;5" : MKorisnici(I, 3) = "Oqym%\pvxnzx€yx" : MKorisnici(I, 4) = "Lqu~t&oz" & Chr(127) & "k" & Chr(127) & Chr(127) & "xww0s„t‚~Š|„" & ChrW(131) & "{;QM>`" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 22
        MKorisnici(I, 1) = "WKVSHOJI" : MKorisnici(I, 2) = "437;6" : MKorisnici(I, 3) = "Eqqnn&Siykn" : MKorisnici(I, 4) = "Vfemsyri)mp" & Chr(127) & ChrW(129) & "o/B" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        ' Rows 23 to 26 all store "XXX" in column 4 and "1" in both columns 7 and 8. They differ
        ' only in name, serial, company and limit.
        I = 23
        MKorisnici(I, 1) = "Nkoe%Sptrmp‚vq" : MKorisnici(I, 2) = "437;=" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "XXX" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 24
        MKorisnici(I, 1) = "Ikesx" : MKorisnici(I, 2) = "437;>" : MKorisnici(I, 3) = "Qgwvntqi" : MKorisnici(I, 4) = "XXX" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 25
        MKorisnici(I, 1) = "Ncwof&K}k|l‚nq" : MKorisnici(I, 2) = "437<5" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "XXX" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 26
        MKorisnici(I, 1) = "SQYM%UIZ]" : MKorisnici(I, 2) = "437<6" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "XXX" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 27
        MKorisnici(I, 1) = "Fzfpzyp~n" : MKorisnici(I, 2) = "437<7" : MKorisnici(I, 3) = "Sqymsp" : MKorisnici(I, 4) = "Ewevt|hđtk+>=" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 28
        MKorisnici(I, 1) = "Wkv$[oym|*M{{o/" : MKorisnici(I, 2) = "437<8" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "EUlkjzqm)=@" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 29
        MKorisnici(I, 1) = "H0S2R4" : MKorisnici(I, 2) = "437<8" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Cqˇmigyi)Wls|„rq1IL" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 30
        MKorisnici(I, 1) = "Nkfvtvsm}" : MKorisnici(I, 2) = "437<:" : MKorisnici(I, 3) = "Qnhxjxuqlk" : MKorisnici(I, 4) = "Jpgyxzyqs}vm-pq" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 31
        MKorisnici(I, 1) = "Eg#Tjzy}|" : MKorisnici(I, 2) = "437<;" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "UTJ$IXHON*TNYSaQ1D" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 32
        MKorisnici(I, 1) = "Qtrnjq{(;Q+" : MKorisnici(I, 2) = "437<<" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "[cyvxpl(R8+{q„~zr}3L5X7" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 33
        MKorisnici(I, 1) = "Vuwesu}i)„l,‡r" & ChrW(129) & "q‡…‡Šz„Ś8Ś…Ť~=d„ŽŠŤ–" : MKorisnici(I, 2) = "437<=" : MKorisnici(I, 3) = "Clhpt|hz" : MKorisnici(I, 4) = "O0#Nzxp˘rđl,D" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 34
        MKorisnici(I, 1) = "TWEVF&JWW]`XaW]W1" : MKorisnici(I, 2) = "437<>" : MKorisnici(I, 3) = "CGOM%SHVJ]_U_" : MKorisnici(I, 4) = "Pumiíqh(;A" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 35
        MKorisnici(I, 1) = "BIPEW" : MKorisnici(I, 2) = "437=5" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Ltdpoojm)Tpxr|t0G" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 36
        MKorisnici(I, 1) = "ETRTN" : MKorisnici(I, 2) = "437=6" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Lthžněl~j*>>" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 37
        MKorisnici(I, 1) = "Mkss{gj(vo" & Chr(127) & "my" : MKorisnici(I, 2) = "437=7" : MKorisnici(I, 3) = "Tkvep" : MKorisnici(I, 4) = "Pduxsoďsj*<<" : MKorisnici(I, 5) = "5" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 38
        MKorisnici(I, 1) = "QTR$PGY\" : MKorisnici(I, 2) = "437=8" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Jxh$Í{wi{k+@-" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 39
        MKorisnici(I, 1) = "Tqnsq&lvn|ruws" : MKorisnici(I, 2) = "437=9" : MKorisnici(I, 3) = "Ewje%Xl{j" : MKorisnici(I, 4) = "Utj$Sorwuo+–‚pxör2m†~„Š" & ChrW(131) & ChrW(136) & ChrW(129) & ";P" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 40
        MKorisnici(I, 1) = "Vplzjx" & ChrW(129) & "iu7Yux}" : MKorisnici(I, 2) = "437=:" : MKorisnici(I, 3) = "‹keisor" : MKorisnici(I, 4) = "Txlpfpzsj*=>" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        I = 41
        MKorisnici(I, 1) = "Ngumy{t" : MKorisnici(I, 2) = "437=;" : MKorisnici(I, 3) = "Nqnsźoji5*O" & ChrW(129) & "o€~†" & Chr(127) & "{~" : MKorisnici(I, 4) = "N0Nrj¤l~nđl,>" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        I = 42
        MKorisnici(I, 1) = "Wgws" : MKorisnici(I, 2) = "437=<" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Ńwuiyqp(;B" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        ' Rows 0 and 43 are the only rows with empty strings in columns 3 and 4. Every other row
        ' stores non-empty text there, placeholders included.
        I = 43
        ' Like row 0, this row stores empty company and address strings.
        MKorisnici(I, 1) = "Ckus{îlk)]" & Chr(127) & "vr~p~" : MKorisnici(I, 2) = "437==" : MKorisnici(I, 3) = "" : MKorisnici(I, 4) = "" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 44
        MKorisnici(I, 1) = "BWGMT&[MQXZX\UXZV" : MKorisnici(I, 2) = "437=>" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Dxlnjzl(c" & Chr(127) & "…{" & Chr(127) & "wő0H" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 45
        MKorisnici(I, 1) = "GTL^JXZSR*[^VP^b1VTb^`\d" : MKorisnici(I, 2) = "43845" : MKorisnici(I, 3) = "Pulnjq" : MKorisnici(I, 4) = "UTJ$FT[M)]_M_ÖTfZŘT4FF" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "2"
        I = 46
        MKorisnici(I, 1) = "QQONZJ" : MKorisnici(I, 2) = "33596" : MKorisnici(I, 3) = "Hqurok'[r~y{" : MKorisnici(I, 4) = "Qww$Xoyw}uz‚vôp0BC" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 47
        ' Chr with a value above 127 is converted through the current system ANSI code page,
        ' unlike ChrW. The character produced from 147 can therefore differ between machines with
        ' different regional settings.
        J = Chr(147) : K = "‹†"
        MKorisnici(I, 1) = "Vthh%u}6)k}t;.X†r€~u5Y†Šz…;^~‰€’Š…" : MKorisnici(I, 2) = "43847" : MKorisnici(I, 3) = "Lquisoji" : MKorisnici(I, 4) = "B0#Wykwqwml,@" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' Column 4 of rows 8 and 48 begins with the text that many rows use as their column 3
        ' value. A search for that value across columns therefore also finds these two addresses.
        I = 48
        MKorisnici(I, 1) = "Scëysu}wm}" & Chr(127) & "‚|.\q" & ChrW(131) & "{" & ChrW(129) & "u" : MKorisnici(I, 2) = "43848" : MKorisnici(I, 3) = "‹gqot|lk" : MKorisnici(I, 4) = "[cjvjhhđtk+AD:/W€„" & ChrW(129) & "~~6cy}Ź~" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 49
        MKorisnici(I, 1) = "[xlq" : MKorisnici(I, 2) = "43849" : MKorisnici(I, 3) = "Jxdrně'o{ko" : MKorisnici(I, 4) = "Pooeiou{tk+>A" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 50
        MKorisnici(I, 1) = "Hcoot&{zjx~,w<s>€@‚" : MKorisnici(I, 2) = "4384:" : MKorisnici(I, 3) = "Pulnjq" : MKorisnici(I, 4) = "Tx1P3H5(Vkypvôp0BJL4x" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"

        I = 51
        ' Chr(34) is the double quote. It is joined in because a bare quote would end the literal.
        MKorisnici(I, 1) = "EQQTWUNZJW" : MKorisnici(I, 2) = "4384;" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "5" & Chr(34) & "Ue{tpkn*@" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        I = 52
        MKorisnici(I, 1) = "PR]$QKR[RUZZ" : MKorisnici(I, 2) = "4384<" : MKorisnici(I, 3) = "HTXFN" & ChrW(144) & "UW)ZZXWS" : MKorisnici(I, 4) = "Lqosi|vz|ul,op" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        I = 53
        MKorisnici(I, 1) = "N0D2F4U6)Q]MQ\YQ" : MKorisnici(I, 2) = "4384=" : MKorisnici(I, 3) = "Wkťot|v" : MKorisnici(I, 4) = "Utwrn&89;" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        ' Rows 54 to 57 are the only rows that pair column 7 "0" with column 8 "2". This shows the
        ' two flags vary independently, as noted for column 8 further down.
        I = 54
        MKorisnici(I, 1) = "TLHZJX" : MKorisnici(I, 2) = "4384>" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Icxpnqv~j*A" : MKorisnici(I, 5) = "50" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "2"
        I = 55
        MKorisnici(I, 1) = "ICPEW3WZXWP`" : MKorisnici(I, 2) = "43855" : MKorisnici(I, 3) = "WGOMPG'OX\TON" : MKorisnici(I, 4) = "NCWMOK'[UK_U[aZ_X2G" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "2"
        I = 56
        MKorisnici(I, 1) = "BTHW" : MKorisnici(I, 2) = "43856" : MKorisnici(I, 3) = "Swfmhg" : MKorisnici(I, 4) = "Lndofx':?N" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "2"
        I = 57
        MKorisnici(I, 1) = "NKUXF" : MKorisnici(I, 2) = "43857" : MKorisnici(I, 3) = "Tromy" : MKorisnici(I, 4) = "Ccuepu}qlo" & ChrW(129) & "m-B@" : MKorisnici(I, 5) = "50" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "2"
        I = 58
        MKorisnici(I, 1) = "BXHV" : MKorisnici(I, 2) = "43858" : MKorisnici(I, 3) = "Qq}ilg" : MKorisnici(I, 4) = "Tx1$Nrprn*=" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"
        ' Column 7 returns to "1" here after the run of "0" in rows 50 to 58.
        I = 59
        MKorisnici(I, 1) = "Btneig'qw~p~vxt‚z2" : MKorisnici(I, 2) = "43859" : MKorisnici(I, 3) = "Nkuot|jq" : MKorisnici(I, 4) = "Tcywpg':>" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 60
        MKorisnici(I, 1) = "Nggmhou{ty+nv}zu~{}‡€" & Chr(127) & "7„z|ŠŽ~’Ž’ŠŚ" : MKorisnici(I, 2) = "4385:" : MKorisnici(I, 3) = "Ckrkwgk(wk+y|€„" : MKorisnici(I, 4) = "Ncwmok'Q" & Chr(127) & "kyupo/F" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 61
        MKorisnici(I, 1) = "KCUFTR'QLOa[" : MKorisnici(I, 2) = "4385;" : MKorisnici(I, 3) = "Jehzt" : MKorisnici(I, 4) = "Jehzt2'Xx}w{" & ChrW(131) & "|p0‹" & ChrW(129) & ChrW(129) & "u5a†‹z" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' Row 62's column 3 differs from row 5's in one character only: an ASCII character here, a
        ' typed non-ASCII one there. The two values stay distinct only while the file's encoding
        ' keeps that character.
        I = 62
        MKorisnici(I, 1) = "LQPTT`P\R" : MKorisnici(I, 2) = "4385<" : MKorisnici(I, 3) = "Ltl~j|jq" : MKorisnici(I, 4) = "Oknsqk'\n}wq-D" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 63
        MKorisnici(I, 1) = "NDH$Xoz|nwt" : MKorisnici(I, 2) = "4385=" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "[xrrnspzj*]{t}‰q1D" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 64
        MKorisnici(I, 1) = "Cceih" : MKorisnici(I, 2) = "4385>" : MKorisnici(I, 3) = "Oqymlxhl)Zzp" & Chr(127) & "o…" & ChrW(131) & "|{" : MKorisnici(I, 4) = "Wkus{yri)>" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 65
        MKorisnici(I, 1) = "Lwqxni" : MKorisnici(I, 2) = "43865" : MKorisnici(I, 3) = "Lcvmsg" : MKorisnici(I, 4) = "Qtho{xzrn6+Pw" & ChrW(131) & ChrW(129) & "u1]" & ChrW(136) & "‚‰" & Chr(127) & "zy9NO" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        ' Row 66's limit "40" occurs in no other row. It converts to 40 and, as text, sorts
        ' between "30" and "50".
        I = 66
        MKorisnici(I, 1) = "Okjqf" : MKorisnici(I, 2) = "43866" : MKorisnici(I, 3) = "Cw}iy" : MKorisnici(I, 4) = "Ocviqpl(Ty}q{wzq1EG" : MKorisnici(I, 5) = "40" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 67
        MKorisnici(I, 1) = "Wqgmw&ym" & Chr(127) & "s…uwo" : MKorisnici(I, 2) = "43867" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "[goiso'|{q+=" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 68
        MKorisnici(I, 1) = "JO]1UXVUN^" : MKorisnici(I, 2) = "43868" : MKorisnici(I, 3) = "Pixpnt" : MKorisnici(I, 4) = "J0J2Pu}ińsńm-E" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 69
        MKorisnici(I, 1) = "ECUQFZ" : MKorisnici(I, 2) = "43869" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Kwunf&]m|*=Dn" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 70
        MKorisnici(I, 1) = "Qgwvt|hk" : MKorisnici(I, 2) = "4386:" : MKorisnici(I, 3) = "Ltqnfq" : MKorisnici(I, 4) = "Ltqnfirq)Q}mo}…qt2EJDW" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        ' Rows 71 to 73 are the last rows whose column 7 is "0", and rows 71 and 73 share the same
        ' column 3 value.
        I = 71
        MKorisnici(I, 1) = "[C#55" : MKorisnici(I, 2) = "4386;" : MKorisnici(I, 3) = "Lcupt|hk" : MKorisnici(I, 4) = "Qtlwjrjq)>>n" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"

        I = 72
        MKorisnici(I, 1) = "Fnhoyxvx{sxm" : MKorisnici(I, 2) = "4386<" : MKorisnici(I, 3) = "Dthw" : MKorisnici(I, 4) = "Kcgvftzsj*znnzp0DE" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"

        I = 73
        MKorisnici(I, 1) = "Pfrpn" : MKorisnici(I, 2) = "4386=" : MKorisnici(I, 3) = "Lcupt|hk" : MKorisnici(I, 4) = "Uwues&88<9v" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "0" : MKorisnici(I, 8) = "1"

        I = 74
        MKorisnici(I, 1) = "LNLQFZPbJMTVN.[ZfT\Ú" : MKorisnici(I, 2) = "4386>" : MKorisnici(I, 3) = "E0#Tz" & ChrW(160) & "íi" : MKorisnici(I, 4) = "Wqéewyri)@L" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 75
        MKorisnici(I, 1) = "TROENZ" : MKorisnici(I, 2) = "43875" : MKorisnici(I, 3) = "SCYRF&NW[K" : MKorisnici(I, 4) = "Lcusqou{tk+or" & ChrW(129) & ChrW(131) & "q1IBg‰w‰y9m" & ChrW(144) & "¶†" & ChrW(129) & "€" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 76
        MKorisnici(I, 1) = "Bulqf&Ym|sn" : MKorisnici(I, 2) = "43876" : MKorisnici(I, 3) = "CCUFFT" : MKorisnici(I, 4) = "ITESPO'A" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 77
        MKorisnici(I, 1) = "LCGMSM" : MKorisnici(I, 2) = "43877" : MKorisnici(I, 3) = "Qgwiwguml" : MKorisnici(I, 4) = "Gtdrf&Niuy" & ChrW(129) & "upo/FI" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"


        I = 78
        MKorisnici(I, 1) = "Htjywoj5txuut}…" & Chr(127) & "……‡Šz„|8ŽŤ‡‘„" & ChrW(131) : MKorisnici(I, 2) = "43878" : MKorisnici(I, 3) = "Pixpnt" : MKorisnici(I, 4) = "[gjew&]Q8=>" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' Rows 79, 80, 85 and 86 are the only ones with limit "30". As text "30" > "200" is True,
        ' though 30 < 200 numerically.
        I = 79
        MKorisnici(I, 1) = "BMWM[TP(TYY`\" : MKorisnici(I, 2) = "43879" : MKorisnici(I, 3) = "Ugqnf" : MKorisnici(I, 4) = "Wwns{gy{tk+>o" : MKorisnici(I, 5) = "30" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 80
        MKorisnici(I, 1) = "Tolwqkuw" : MKorisnici(I, 2) = "4387:" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Vn#Znjh([ynupo/BG" : MKorisnici(I, 5) = "30" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 81
        MKorisnici(I, 1) = "CC]E" : MKorisnici(I, 2) = "4387;" : MKorisnici(I, 3) = "Jnro" : MKorisnici(I, 4) = "Qthvfjv~rđp‚n.BH" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 82
        MKorisnici(I, 1) = "UKV$RGY" : MKorisnici(I, 2) = "4387<" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Ncuozyl~nmvm-q=AIE" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 83
        MKorisnici(I, 1) = "Ukpewoz|" : MKorisnici(I, 2) = "4387=" : MKorisnici(I, 3) = "Etdkftpk" : MKorisnici(I, 4) = "Gtdrok{qls+En" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 84
        MKorisnici(I, 1) = "Bihrhoqi)PT_PO[" : MKorisnici(I, 2) = "4387>" : MKorisnici(I, 3) = "Nqvxfx" : MKorisnici(I, 4) = "Hqmof&]}ty" & ChrW(129) & "upo/F" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"
        I = 85

        MKorisnici(I, 1) = "Sqg$W{" & ChrW(129) & "qlk" : MKorisnici(I, 2) = "43885" : MKorisnici(I, 3) = "[cjvjh" : MKorisnici(I, 4) = "Ekqof&Z}|snm-?A" : MKorisnici(I, 5) = "30" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 86
        MKorisnici(I, 1) = "PRJ$XIPZJX+PN\XZV^" : MKorisnici(I, 2) = "43886" : MKorisnici(I, 3) = "Lwwnj|v" : MKorisnici(I, 4) = "Itqnj|hk)" : MKorisnici(I, 5) = "30" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        I = 87
        ' Column 8 holds only "1" or "2" across all rows, while column 7 holds "0", "1" or "2".
        ' The two flags are independent, and no row ties one to the other.
        MKorisnici(I, 1) = "CWPIWGUO" : MKorisnici(I, 2) = "43887" : MKorisnici(I, 3) = "Pvrgfi" : MKorisnici(I, 4) = "Qxukko" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

        ' Rows are written at fixed indexes rather than appended. A new row needs the next free
        ' index, 89, and an array whose second bound reaches it. Reusing an index replaces the
        ' earlier row's values without any error.
        I = 88
        MKorisnici(I, 1) = "Uce$U{si" : MKorisnici(I, 2) = "43888" : MKorisnici(I, 3) = "Qwoe" : MKorisnici(I, 4) = "Dqfiniom" & Chr(127) & "k+>" : MKorisnici(I, 5) = "20" : MKorisnici(I, 6) = "0" : MKorisnici(I, 7) = "1" : MKorisnici(I, 8) = "1"

    End Sub

End Module

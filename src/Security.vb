Module Security
    ''' <summary>
    ''' Builds a randomised character grid in UD and hides its arguments in it, one encoded
    ''' character per slot. Slot n means UD(cu(n)) at column cp(n), and the fields are written in
    ''' increasing slot order. UD is filled in place, so the caller must pass an array with indexes
    ''' 1 to 51 available.
    ''' </summary>
    Sub SEgg(ByVal OS As Integer, ByVal DX As Integer, ByVal D As String, ByVal A As String, ByVal U As String, ByVal M As String, ByVal V As String, ByVal P As String, ByVal L As String, ByRef UD() As String)
        Dim I, K As Integer
        ' cu and cp are parallel tables indexed 1 to 130, and index 0 is never read. cu gives the
        ' UD row of each slot and cp its column. THRU uses its own 83-entry tables, and those hold
        ' different values, so its slot numbers do not point at the same places.
        Dim cu(130) As Integer
        Dim cp(130) As Integer
        ' Row numbers in cu run from 1 to 51, matching the UD rows filled below.
        cu(1) = 47 : cu(2) = 42 : cu(3) = 28 : cu(4) = 1 : cu(5) = 2 : cu(6) = 9 : cu(7) = 33 : cu(8) = 6 : cu(9) = 7 : cu(10) = 34 : cu(11) = 19 : cu(12) = 32 : cu(13) = 7 : cu(14) = 5 : cu(15) = 41
        cu(16) = 16 : cu(17) = 49 : cu(18) = 26 : cu(19) = 51 : cu(20) = 46 : cu(21) = 31 : cu(22) = 43 : cu(23) = 6 : cu(24) = 34 : cu(25) = 4 : cu(26) = 46 : cu(27) = 24 : cu(28) = 23 : cu(29) = 10 : cu(30) = 8 : cu(31) = 6
        cu(32) = 13 : cu(33) = 49 : cu(34) = 45 : cu(35) = 49 : cu(36) = 29 : cu(37) = 2 : cu(38) = 40 : cu(39) = 43 : cu(40) = 47 : cu(41) = 41 : cu(42) = 30 : cu(43) = 39 : cu(44) = 23 : cu(45) = 2 : cu(46) = 45
        cu(47) = 47 : cu(48) = 23 : cu(49) = 3 : cu(50) = 23 : cu(51) = 4 : cu(52) = 49 : cu(53) = 23 : cu(54) = 22 : cu(55) = 35 : cu(56) = 48 : cu(57) = 13 : cu(58) = 28 : cu(59) = 21 : cu(60) = 4 : cu(61) = 31
        cu(62) = 6 : cu(63) = 18 : cu(64) = 50 : cu(65) = 41 : cu(66) = 50 : cu(67) = 42 : cu(68) = 50 : cu(69) = 5 : cu(70) = 50 : cu(71) = 24 : cu(72) = 49 : cu(73) = 13 : cu(74) = 49 : cu(75) = 34 : cu(76) = 44
        cu(77) = 44 : cu(78) = 51 : cu(79) = 36 : cu(80) = 32 : cu(81) = 41 : cu(82) = 31 : cu(83) = 24 : cu(84) = 36 : cu(85) = 34 : cu(86) = 30 : cu(87) = 42 : cu(88) = 47 : cu(89) = 49 : cu(90) = 49 : cu(91) = 50
        cu(92) = 45 : cu(93) = 35 : cu(94) = 40 : cu(95) = 3 : cu(96) = 21 : cu(97) = 8 : cu(98) = 44 : cu(99) = 34 : cu(100) = 35 : cu(101) = 30 : cu(102) = 22 : cu(103) = 3 : cu(104) = 7 : cu(105) = 27 : cu(106) = 42 : cu(107) = 41
        cu(108) = 12 : cu(109) = 4 : cu(110) = 20 : cu(111) = 44 : cu(112) = 14 : cu(113) = 7 : cu(114) = 44 : cu(115) = 50 : cu(116) = 40 : cu(117) = 31 : cu(118) = 2 : cu(119) = 45 : cu(120) = 43 : cu(121) = 41 : cu(122) = 39
        cu(123) = 37 : cu(124) = 35 : cu(125) = 33 : cu(126) = 31 : cu(127) = 29 : cu(128) = 27 : cu(129) = 25 : cu(130) = 23
        ' Column numbers in cp run from 3 to 95.
        cp(1) = 35 : cp(2) = 9 : cp(3) = 74 : cp(4) = 45 : cp(5) = 55 : cp(6) = 68 : cp(7) = 16 : cp(8) = 59 : cp(9) = 70 : cp(10) = 9 : cp(11) = 74 : cp(12) = 80 : cp(13) = 72 : cp(14) = 37 : cp(15) = 91
        cp(16) = 75 : cp(17) = 7 : cp(18) = 81 : cp(19) = 49 : cp(20) = 39 : cp(21) = 62 : cp(22) = 71 : cp(23) = 22 : cp(24) = 40 : cp(25) = 43 : cp(26) = 73 : cp(27) = 49 : cp(28) = 73 : cp(29) = 73 : cp(30) = 59 : cp(31) = 33
        cp(32) = 68 : cp(33) = 65 : cp(34) = 11 : cp(35) = 44 : cp(36) = 78 : cp(37) = 32 : cp(38) = 87 : cp(39) = 90 : cp(40) = 90 : cp(41) = 81 : cp(42) = 63 : cp(43) = 80 : cp(44) = 21 : cp(45) = 61 : cp(46) = 47
        cp(47) = 74 : cp(48) = 10 : cp(49) = 56 : cp(50) = 84 : cp(51) = 46 : cp(52) = 95 : cp(53) = 63 : cp(54) = 95 : cp(55) = 71 : cp(56) = 20 : cp(57) = 62 : cp(58) = 72 : cp(59) = 87 : cp(60) = 42 : cp(61) = 71
        cp(62) = 60 : cp(63) = 83 : cp(64) = 53 : cp(65) = 22 : cp(66) = 5 : cp(67) = 85 : cp(68) = 28 : cp(69) = 54 : cp(70) = 66 : cp(71) = 20 : cp(72) = 26 : cp(73) = 80 : cp(74) = 94 : cp(75) = 77 : cp(76) = 48
        cp(77) = 80 : cp(78) = 56 : cp(79) = 4 : cp(80) = 62 : cp(81) = 58 : cp(82) = 75 : cp(83) = 56 : cp(84) = 69 : cp(85) = 79 : cp(86) = 89 : cp(87) = 23 : cp(88) = 40 : cp(89) = 20 : cp(90) = 42 : cp(91) = 74
        cp(92) = 3 : cp(93) = 37 : cp(94) = 78 : cp(95) = 31 : cp(96) = 78 : cp(97) = 44 : cp(98) = 12 : cp(99) = 89 : cp(100) = 10 : cp(101) = 72 : cp(102) = 76 : cp(103) = 68 : cp(104) = 47 : cp(105) = 13 : cp(106) = 10
        cp(107) = 57 : cp(108) = 64 : cp(109) = 49 : cp(110) = 64 : cp(111) = 7 : cp(112) = 65 : cp(113) = 58 : cp(114) = 50 : cp(115) = 18 : cp(116) = 88 : cp(117) = 67 : cp(118) = 59 : cp(119) = 5 : cp(120) = 5
        cp(121) = 6 : cp(122) = 6 : cp(123) = 10 : cp(124) = 12 : cp(125) = 12 : cp(126) = 11 : cp(127) = 10 : cp(128) = 6 : cp(129) = 5 : cp(130) = 13
        ' These are the template rows. The loop below only touches characters that are not spaces,
        ' so the blanks in these rows are left alone.
        UD(1) = "                                       JBDopNbMPJcvROtWS                                       "
        UD(2) = "                               dVsAMdExpFGnoPPDXUlJXmBf IbDffOocp                              "
        UD(3) = "                            tpVXuoiiGvvKqGkjDexTnNtoUGFvfCJUQbBUwIzA                           "
        UD(4) = "                          xsundmXdusyiynFBiVHzufNxMEQblefrgaBHBPekIxshJU                       "
        UD(5) = "                       BeMuxzkqfDiUfwoSMoInecqOpmynrcykRDMUrBeGvWgUFrhyl h                     "
        UD(6) = "                     brBUBuQPIK rzvJjvBPBvzlFyIStppiAlDsSykILFNiOkWddOtxggjc                   "
        UD(7) = "                    KBClxLMuTLeGKbwuoXOJvLoswVgGrfjewWBzXltuozhAWCTHwJdMJzilqN                 "
        UD(8) = "                  dAMOqXOITSvgW        OJubiizufoGQzjTtqNlwmSFttRDVArRnnjraLQoJu               "
        UD(9) = "                 PLwevrKq                       OiEWmVgXGETDmRewMmtuAoDkeTgHTmVQw              "
        UD(10) = "                zMQtk                            qviFfkJzj yavoMTPjfbitjXSDKhnbPNOr            "
        UD(11) = "               xCOCk                               ksDrAvDdBkWV QuOXnjJbrJgfpuCqpOpt           "
        UD(12) = "              uQuKH                                  uWGAlDLxToHTosbpXMDEnzORfBvexJzu          "
        UD(13) = "            VXEBFe                                    jobivBCNcudqEAEqTNDwLidmMWrIOcO          "
        UD(14) = "           ykETVH                                     bHWaWepDOcdCqvALxqeuDMDHOvOKJLkN         "
        UD(15) = "          dmWPljm                                      UnnKHNMpPKTlsCskDFhdGQGvjzXMtyBI        "
        UD(16) = "           cGTrgv                                       NsvLwKzjoeXoFpRqOjpezxEcqhqMFWPC       "
        UD(17) = "         EkTqEEMK                                         IMnBzCovsXADxcthHiktfFJwvrJlcS       "
        UD(18) = "        cxLMPkxR                                              PvxrmOBBFeKndoWqGssqllvFmID      "
        UD(19) = "       EecimuDo                                               QTAtaniGXqmSgCEFJRfuPnIuQwQ   lL "
        UD(20) = "       TlXWSAHx                                               iGFRsdzdtxpWbHFBbKqXpsqsmEJn   DD"
        UD(21) = "      VmPMuFzzh                                              WjDIfHLNwezDdvghq EovydxwVojz  rAu"
        UD(22) = "    ndGsBSvEtdfh                        hMnhc           JQAOXAdFqoIutkSiuEBKgqaNUplWjvsqXD AhTc"
        UD(23) = "    OKmVxKumECxGM difd   BWl         rTymQdh     WQP mHFXvdSimEsAUBWMuMDwccsvsGjwiXodOKnOSXoxUU"
        UD(24) = "    zSDvPKTiNHUQNNyL  CiqxT Rt      WzXwNp   eSDROMUdPlodTXnBrlkgEDRekGxoQpXuOOEsDHDdQdiqwvRdTm"
        UD(25) = "    dNchHnQllzFEfVtrc TzuVnCc       PxBth     LllqvLgwPDMp     eFzIsGiTsPizcLQpvAaHXfNcW IIjjWJ"
        UD(26) = "    SgincqTmJQe                     PPk                        fFeFxVkpEmqfaWLvxxRvJttmldOPrv J"
        UD(27) = "    zQriTANFrWt         plN         Tg            TF           TMqBPiOvBedQXbHWgtzTiPHlcUzIdbWk"
        UD(28) = "  TwioMRnrRRvEj                                               VnbqEtGLKjdmkXjHTonNMtiDgoRHxCmbn"
        UD(29) = " WdReKnUdEzSwQP                                               eDzOwXhIJLzXRjHoSLufFfIpeGBDQVlhK"
        UD(30) = "PqQNtDtAyDNqnRn                                              iimjAWupImJqcVoI tsxKnSNxgkm bqKoq"
        UD(31) = "hqyUcMeFINuMjVqd                                            pGiSiwUxXwMKkiHXNCtoMmJEjWPHdxf    "
        UD(32) = "HNxaBFRqoFsBGHiI                                          VNVhpKnWWQTjUgOKVxTiztEcrKemdQkNXOyIo"
        UD(33) = "ermwrGvQxwFI cBdF                                        izwXEMoTQqRAkSyXbXQokwIoWjHcSdyyffsdW "
        UD(34) = "DaFLtCiHlERCWtFhL                  KSP Ho               xEegVnSDkRlpcwqFtVLdrtDmVvoUJVyqOdfJlsM"
        UD(35) = "lroyWHQxqRErCbSwCi              jEd VSRVt             QtxQPFvhHhapDrIBolwwsXrsXpnmHAVxDqjePxxrc"
        UD(36) = "WEoxrQJSkgxgizQINdm            EXNjEHUzA              tyPTFWhTVtXuIDtzLIAaGSrxTAxjCmALdCwAnGrGQ"
        UD(37) = "rngOsDnuSqlepVcUklF              kFzmg               IiibjlyHLxqL xkNjiFlQyfKPsiJGTPlTQheemleEz"
        UD(38) = "pEbxeBDUym rxUwMgmO      el        cmuJETOFLX          nqEWVKrgzeorURlesMWGynmKLiJhoypSIHRrrRPP"
        UD(39) = "QKztGfmNdtcJyKwuONDt             eCwsGEBJdq           IKQGdHUWGBMmFzAsrpwQsfHHNwcwOCzQARtigKgme"
        UD(40) = "wsGQDWXCwEFlRtBahPxNy                  e             mbntBPdJImxNQTxnrMRjvqjHaMARUIWjoRWLdrmcfM"
        UD(41) = "IThUHNmFDdzNDTPJDdgFBlL         HXtbPNBno           fHOdMWxOHjiOFzMxsrrMMFufskIukFVyMWgzmjNUfwH"
        UD(42) = "APTGLTFQnhNdPggrodHV IIts                        HRWGVKoeKykjmNUpleyyqboDRgbzUMRPAuPHlWrHPGmvtL"
        UD(43) = "SXAWxMVPMyisXGyeQcukgEXdeuI                     OBgsuWAEOModvefxNDevCFjOJFglTOyPsTWmIxcVcjJJLAG"
        UD(44) = "qQFxLfwsmnhS vNbNLdCbxIIgdzJR              IsmnSRxzFENoqwBqzokeqQFMIRGHnyVFgRcOsgKJ tCwoqLmdFim"
        UD(45) = "BaMxkqdedUcXbrlyHhTuieSmBBiO d           ePNrGiXqeTREJWmdUQjKHFbWTmzSx lSfswFVTTiSIepAGJppvsGHu"
        UD(46) = "y qMVCgnSHrtrWFoKRfDVgOl qrAKCIBMvvFSidmyjNerKhsFNvtktSveXxLolFWKNBGEIydPKvsRgWOHBvvanrNVFWfGLm"
        UD(47) = " DrwXXFBitWjDsxEQoRetQSjUVEgfNrzreGrbNygRQTwAmGADwnpCPsBwEetiTTVHdGrUlJRteHwBiVrWVSenzXMHtvrwHQ"
        UD(48) = "xcmtt vQiyOqeTpUvLwMsMcmlsWGSlkKxklStzDuuXGSmTMdjLDTbrEKsrWNTMHcsWJkkKQUaGmsRPMVcJct oqUBseRrsk"
        UD(49) = "sBeqrNVrVtloPPUuetwyliQttllVVdpajvsLsavmXVBundzSXGKBvwrVGMIlbbQkduDEnOyKCesnLwQrkkqRcKcgkDBDieo"
        UD(50) = "WATzCfduUnkxAoTlUoybhfVlgGfDHsiUvepV pTJv CKGPUrUOKSEaFXidwKDgIjaMocGxIFRfacGQHHlhePRgHMigiRqEh"
        UD(51) = "c QgHAtIyLXuhDplDNudRICgmjyxrSCOMFIH     LgXGrVdcyKrGHDLMFSzJthukzmgqDRQBdnk ohukCSDKXXAtTQwzgC"
        Dim szDVGF As Integer, szPOSTL As Integer
        I = 1
        ' Randomize with no argument seeds Rnd from the system timer, so the filler differs
        ' between calls.
        Randomize()
        While I <> 300
            ' Fix(Rnd() * 51) gives 0 to 50, so the row is 1 to 51. The column below is likewise 1
            ' to 95.
            szDVGF = Fix(Rnd() * 51) + 1
            szPOSTL = Fix(Rnd() * 95) + 1
            ' The check against a space is what keeps the blank areas of the template intact.
            If Mid(UD(szDVGF), szPOSTL, 1) <> " " Then
                ' Rnd() * 60 truncates to 0..59, so the filler runs from Chr(65) to Chr(124). For
                ' example, Fix(0.5 * 60) + 65 = 95, which is the underscore.
                Mid(UD(szDVGF), szPOSTL, 1) = Chr(Fix(Rnd() * 60) + 65)
                I = I + 1
            End If
        End While
        ' Data slots are written only after the filler loop, which could otherwise overwrite them.
        ' Slot 1 takes the EC encoding of BODY1(DX); slot 130 at the end does the same for OS.
        Mid(UD(cu(1)), cp(1), 1) = EC(BODY1(DX))
        Dim POST, MENT, EGG, RTUL As String
        Dim RTULT, TRYRT As String
        Dim SL As Integer
        Dim BACK, BACKT As String
        Dim STRL, TRYR, BACKL As Integer
    
        ' Each variable-length string is stored as two length digits, tens then units, from Sep,
        ' followed by its characters in the next slots. D uses slots 2-3 for its length and slot 4
        ' onward for its characters. A starts at slot 48, so D fits 44 characters before reaching
        ' A's slots, which are written afterwards.
        SL = Len(D)
        Sep(SL, BACK, BACKT)
        Mid(UD(cu(2)), cp(2), 1) = EC(BACK)
        Mid(UD(cu(3)), cp(3), 1) = EC(BACKT)
        ' The K-th character of D goes to slot 3 + K, so D's last character lands in slot 3 + SL.
        For K = 1 To SL
            Mid(UD(cu(3 + K)), cp(3 + K), 1) = EC(Mid(D, K, 1))
        Next K
    
        ' A stores its length in slots 48-49 and its characters from slot 50. U's length digits
        ' start at slot 67, which leaves room for 17 characters of A.
        STRL = Len(A)
        Sep(STRL, RTUL, RTULT)
        Mid(UD(cu(48)), cp(48), 1) = EC(RTUL)
        Mid(UD(cu(49)), cp(49), 1) = EC(RTULT)
        For K = 1 To STRL
            Mid(UD(cu(49 + K)), cp(49 + K), 1) = EC(Mid(A, K, 1))
        Next K
    
        ' U stores its length in slots 67-68, with tens in TRYRT and units in MENT, and its
        ' characters from slot 69. M begins at slot 97, so 28 characters of U fit.
        TRYR = Len(U)
        Sep(TRYR, TRYRT, MENT)
        Mid(UD(cu(67)), cp(67), 1) = EC(TRYRT)
        Mid(UD(cu(68)), cp(68), 1) = EC(MENT)
        For K = 1 To TRYR
            Mid(UD(cu(68 + K)), cp(68 + K), 1) = EC(Mid(U, K, 1))
        Next K
    
        ' M stores its length in slots 97-98 and its characters from slot 99. V's first slot is
        ' 109, so 10 characters of M fit.
        BACKL = Len(M)
        Sep(BACKL, POST, EGG)
        Mid(UD(cu(97)), cp(97), 1) = EC(POST)
        Mid(UD(cu(98)), cp(98), 1) = EC(EGG)
        For K = 1 To BACKL
            Mid(UD(cu(98 + K)), cp(98 + K), 1) = EC(Mid(M, K, 1))
        Next K
    
        ' V and L have fixed widths of 5 and 15, so no length digits are stored for them. Mid
        ' returns an empty string for any position past the end of a shorter argument, and EC has
        ' no entry for an empty string.
        For K = 1 To 5
            Mid(UD(cu(108 + K)), cp(108 + K), 1) = EC(Mid(V, K, 1))
        Next K
        ' P gets the single slot 114. EC compares whole strings, so only a one-character P that
        ' appears in EC's table yields a result.
        Mid(UD(cu(114)), cp(114), 1) = EC(P)
        For K = 1 To 15
            Mid(UD(cu(114 + K)), cp(114 + K), 1) = EC(Mid(L, K, 1))
        Next K
       ' Slot 130 is the last slot of the layout and follows L's slots 115 to 129.
       Mid(UD(cu(130)), cp(130), 1) = EC(BODY1(OS))
    End Sub

    ''' <summary>
    ''' EC is a character substitution. Each If compares the whole argument, so a string of several
    ''' characters, or a character not in the list, matches nothing and EC returns Nothing. For
    ''' example, "1" maps to "A" and "A" maps to "9". The keys are all distinct, so at most one
    ''' assignment happens, but every comparison still runs because nothing exits early.
    ''' </summary>
    Function EC(ByVal w As String) As String
        If w = "!" Then EC = "j"
        If w = "#" Then EC = "6"
        If w = "$" Then EC = "T"
        If w = "%" Then EC = "a"
        ' "&" and space trade places here: "&" encodes to a space and a space encodes to "7". An
        ' encoded character can therefore look like a blank in the grid.
        If w = "&" Then EC = " "
        If w = " " Then EC = "7"
        If w = "(" Then EC = "h"
        If w = ")" Then EC = "="
        If w = "*" Then EC = "}"
        If w = "+" Then EC = "B"
        If w = "," Then EC = "v"
        If w = "-" Then EC = "3"
        If w = "." Then EC = "o"
        If w = "/" Then EC = "u"
        If w = "0" Then EC = "m"
        If w = "1" Then EC = "A"
        If w = "2" Then EC = "&"
        If w = "3" Then EC = "E"
        If w = "4" Then EC = "%"
        If w = "5" Then EC = "e"
        If w = "6" Then EC = "D"
        If w = "7" Then EC = "n"
        If w = "8" Then EC = "k"
        If w = "9" Then EC = "b"
        If w = ":" Then EC = "0"
        If w = ";" Then EC = "Q"
        If w = "<" Then EC = "1"
        If w = "=" Then EC = "!"
        If w = ">" Then EC = "]"
        If w = "?" Then EC = "["
        If w = "@" Then EC = "P"
        If w = "A" Then EC = "9"
        If w = "B" Then EC = "q"
        If w = "C" Then EC = "("
        If w = "D" Then EC = "z"
        If w = "E" Then EC = "+"
        If w = "F" Then EC = "4"
        If w = "G" Then EC = "L"
        If w = "H" Then EC = "t"
        If w = "I" Then EC = "Y"
        ' "J" is left unchanged by the encoding.
        If w = "J" Then EC = "J"
        If w = "K" Then EC = "$"
        If w = "L" Then EC = "?"
        If w = "M" Then EC = "8"
        If w = "N" Then EC = "/"
        If w = "O" Then EC = "g"
        If w = "P" Then EC = "-"
        If w = "Q" Then EC = "i"
        If w = "R" Then EC = "G"
        If w = "S" Then EC = "F"
        If w = "T" Then EC = "I"
        If w = "U" Then EC = "5"
        If w = "V" Then EC = "O"
        If w = "W" Then EC = "N"
        If w = "X" Then EC = "^"
        If w = "Y" Then EC = ">"
        If w = "Z" Then EC = "R"
        If w = "[" Then EC = "\"
        If w = "\" Then EC = "U"
        If w = "]" Then EC = "{"
        If w = "^" Then EC = "H"
        If w = "_" Then EC = "w"
        If w = "`" Then EC = ";"
        If w = "a" Then EC = "c"
        If w = "b" Then EC = "X"
        If w = "c" Then EC = "<"
        If w = "d" Then EC = "Z"
        If w = "e" Then EC = "`"
        If w = "f" Then EC = ":"
        If w = "g" Then EC = "M"
        If w = "h" Then EC = "#"
        If w = "i" Then EC = "r"
        If w = "j" Then EC = "d"
        If w = "k" Then EC = "p"
        If w = "l" Then EC = "2"
        If w = "m" Then EC = "S"
        If w = "n" Then EC = "y"
        If w = "o" Then EC = "W"
        If w = "p" Then EC = ","
        If w = "q" Then EC = "s"
        If w = "r" Then EC = "K"
        If w = "s" Then EC = "_"
        If w = "t" Then EC = "l"
        If w = "u" Then EC = "."
        If w = "v" Then EC = "@"
        If w = "w" Then EC = "f"
        If w = "x" Then EC = ")"
        If w = "y" Then EC = "|"
        If w = "z" Then EC = "C"
        If w = "{" Then EC = "*"
        If w = "|" Then EC = "x"
        If w = "}" Then EC = "V"
    End Function
    ''' <summary>
    ''' Each line of DEC reverses the matching line of EC, so DEC(EC(c)) gives c back for any listed
    ''' character. For example, DEC("9") = "A" and DEC("A") = "1". DEC takes and returns a Char, and
    ''' an unlisted input returns the default Char, ChrW(0).
    ''' </summary>
    Function DEC(ByVal w As Char) As Char
        If w = "j" Then DEC = "!"
        If w = "6" Then DEC = "#"
        If w = "T" Then DEC = "$"
        If w = "a" Then DEC = "%"
        If w = " " Then DEC = "&"
        If w = "7" Then DEC = " "
        If w = "h" Then DEC = "("
        If w = "=" Then DEC = ")"
        If w = "}" Then DEC = "*"
        If w = "B" Then DEC = "+"
        If w = "v" Then DEC = ","
        If w = "3" Then DEC = "-"
        If w = "o" Then DEC = "."
        If w = "u" Then DEC = "/"
        If w = "m" Then DEC = "0"
        If w = "A" Then DEC = "1"
        If w = "&" Then DEC = "2"
        If w = "E" Then DEC = "3"
        If w = "%" Then DEC = "4"
        If w = "e" Then DEC = "5"
        If w = "D" Then DEC = "6"
        If w = "n" Then DEC = "7"
        If w = "k" Then DEC = "8"
        If w = "b" Then DEC = "9"
        If w = "0" Then DEC = ":"
        If w = "Q" Then DEC = ";"
        If w = "1" Then DEC = "<"
        If w = "!" Then DEC = "="
        If w = "]" Then DEC = ">"
        If w = "[" Then DEC = "?"
        If w = "P" Then DEC = "@"
        If w = "9" Then DEC = "A"
        If w = "q" Then DEC = "B"
        If w = "(" Then DEC = "C"
        If w = "z" Then DEC = "D"
        If w = "+" Then DEC = "E"
        If w = "4" Then DEC = "F"
        If w = "L" Then DEC = "G"
        If w = "t" Then DEC = "H"
        If w = "Y" Then DEC = "I"
        If w = "J" Then DEC = "J"
        If w = "$" Then DEC = "K"
        If w = "?" Then DEC = "L"
        If w = "8" Then DEC = "M"
        If w = "/" Then DEC = "N"
        If w = "g" Then DEC = "O"
        If w = "-" Then DEC = "P"
        If w = "i" Then DEC = "Q"
        If w = "G" Then DEC = "R"
        If w = "F" Then DEC = "S"
        If w = "I" Then DEC = "T"
        If w = "5" Then DEC = "U"
        If w = "O" Then DEC = "V"
        If w = "N" Then DEC = "W"
        If w = "^" Then DEC = "X"
        If w = ">" Then DEC = "Y"
        If w = "R" Then DEC = "Z"
        If w = "\" Then DEC = "["
        If w = "U" Then DEC = "\"
        If w = "{" Then DEC = "]"
        If w = "H" Then DEC = "^"
        If w = "w" Then DEC = "_"
        If w = ";" Then DEC = "`"
        If w = "c" Then DEC = "a"
        If w = "X" Then DEC = "b"
        If w = "<" Then DEC = "c"
        If w = "Z" Then DEC = "d"
        If w = "`" Then DEC = "e"
        If w = ":" Then DEC = "f"
        If w = "M" Then DEC = "g"
        If w = "#" Then DEC = "h"
        If w = "r" Then DEC = "i"
        If w = "d" Then DEC = "j"
        If w = "p" Then DEC = "k"
        If w = "2" Then DEC = "l"
        If w = "S" Then DEC = "m"
        If w = "y" Then DEC = "n"
        If w = "W" Then DEC = "o"
        If w = "," Then DEC = "p"
        If w = "s" Then DEC = "q"
        If w = "K" Then DEC = "r"
        If w = "_" Then DEC = "s"
        If w = "l" Then DEC = "t"
        If w = "." Then DEC = "u"
        If w = "@" Then DEC = "v"
        If w = "f" Then DEC = "w"
        If w = ")" Then DEC = "x"
        If w = "|" Then DEC = "y"
        If w = "C" Then DEC = "z"
        If w = "*" Then DEC = "{"
        If w = "x" Then DEC = "|"
        If w = "V" Then DEC = "}"
    End Function
    ''' <summary>
    ''' Splits n into two decimal digit strings, tens in a and units in b. Str puts a leading space
    ''' on non-negative numbers, and Right(..., 1) drops it.
    ''' </summary>
    Sub Sep(ByVal n As Integer, ByRef a As String, ByRef b As String)
        ' For a single digit, 7 gives "0" and "7".
        If n <= 9 Then
            a = "0"
            b = Right(Str(n), 1)
        Else
            Dim c As Integer
            Dim d As Integer
            ' For n = 23, c = Fix(2.3) = 2 and d = 23 - 20 = 3, so a = "2" and b = "3". For n of
            ' 100 or more, only the last digit of c is kept, so 123 also gives "2" and "3" and the
            ' hundreds digit is lost.
            c = Fix(n / 10)
            d = n - c * 10
            a = Right(Str(c), 1)
            b = Right(Str(d), 1)
        End If
    End Sub

    ''' <summary>
    ''' Reads fields back from a grid by the same slot method, but with its own 83-entry cu/cp
    ''' tables, decoding each character with DEC twice. It compares one field with the string from
    ''' HDiskInfo.GetSerialNumber. On an exact match it returns True and copies two decoded fields
    ''' into Form1.P and Form1.L; otherwise it clears both.
    ''' </summary>
    Function THRU(ByVal key() As String) As Boolean
        Dim I As Integer
        ' Slot n means key(cu(n)) at column cp(n). The row numbers run from 4 to 12, so key must
        ' hold at least 13 elements, and those rows must be long enough for their columns, which
        ' go up to 57.
        Dim cu(83) As Integer
        Dim p1, p2, p3 As String
        Dim k1 As Integer
        Dim k2, k3 As String
        Dim ik1, ik2, ik3 As String
        Dim serial As String
        Dim cp(83) As Integer

        cu(1) = 4 : cu(2) = 7 : cu(3) = 9 : cu(4) = 8 : cu(5) = 11 : cu(6) = 8 : cu(7) = 7 : cu(8) = 8 : cu(9) = 9 : cu(10) = 9 : cu(11) = 6 : cu(12) = 6 : cu(13) = 9 : cu(14) = 8 : cu(15) = 9
        cu(16) = 9 : cu(17) = 8 : cu(18) = 7 : cu(19) = 7 : cu(20) = 7 : cu(21) = 8 : cu(22) = 8 : cu(23) = 9 : cu(24) = 10 : cu(25) = 8 : cu(26) = 4 : cu(27) = 4 : cu(28) = 5 : cu(29) = 5 : cu(30) = 8
        cu(31) = 8 : cu(32) = 9 : cu(33) = 9 : cu(34) = 11 : cu(35) = 7 : cu(36) = 6 : cu(37) = 9 : cu(38) = 5 : cu(39) = 7 : cu(40) = 7 : cu(41) = 12 : cu(42) = 7 : cu(43) = 9 : cu(44) = 9 : cu(45) = 9
        cu(46) = 8 : cu(47) = 8 : cu(48) = 7 : cu(49) = 10 : cu(50) = 8 : cu(51) = 9 : cu(52) = 9 : cu(53) = 9 : cu(54) = 8 : cu(55) = 6 : cu(56) = 6 : cu(57) = 11 : cu(58) = 7 : cu(59) = 9 : cu(60) = 7
        cu(61) = 7 : cu(62) = 12 : cu(63) = 6 : cu(64) = 7 : cu(65) = 6 : cu(66) = 11 : cu(67) = 9 : cu(68) = 9 : cu(69) = 6 : cu(70) = 6 : cu(71) = 10 : cu(72) = 7 : cu(73) = 4 : cu(74) = 6 : cu(75) = 9
        cu(76) = 6 : cu(77) = 5 : cu(78) = 8 : cu(79) = 11 : cu(80) = 12 : cu(81) = 4 : cu(82) = 8 : cu(83) = 10
        cp(1) = 7 : cp(2) = 39 : cp(3) = 47 : cp(4) = 46 : cp(5) = 14 : cp(6) = 29 : cp(7) = 49 : cp(8) = 39 : cp(9) = 41 : cp(10) = 42 : cp(11) = 12 : cp(12) = 17 : cp(13) = 31 : cp(14) = 50 : cp(15) = 15
        cp(16) = 19 : cp(17) = 27 : cp(18) = 44 : cp(19) = 43 : cp(20) = 5 : cp(21) = 44 : cp(22) = 28 : cp(23) = 56 : cp(24) = 12 : cp(25) = 19 : cp(26) = 14 : cp(27) = 9 : cp(28) = 12 : cp(29) = 17 : cp(30) = 57
        cp(31) = 26 : cp(32) = 46 : cp(33) = 27 : cp(34) = 17 : cp(35) = 18 : cp(36) = 33 : cp(37) = 53 : cp(38) = 15 : cp(39) = 50 : cp(40) = 15 : cp(41) = 9 : cp(42) = 17 : cp(43) = 57 : cp(44) = 51 : cp(45) = 32
        cp(46) = 23 : cp(47) = 24 : cp(48) = 46 : cp(49) = 16 : cp(50) = 22 : cp(51) = 29 : cp(52) = 20 : cp(53) = 38 : cp(54) = 48 : cp(55) = 5 : cp(56) = 29 : cp(57) = 5 : cp(58) = 40 : cp(59) = 49
        cp(60) = 35 : cp(61) = 28 : cp(62) = 12 : cp(63) = 6 : cp(64) = 12 : cp(65) = 19 : cp(66) = 13 : cp(67) = 48 : cp(68) = 40 : cp(69) = 48 : cp(70) = 32 : cp(71) = 13 : cp(72) = 23 : cp(73) = 12
        cp(74) = 42 : cp(75) = 23 : cp(76) = 14 : cp(77) = 14 : cp(78) = 52 : cp(79) = 16 : cp(80) = 7 : cp(81) = 5 : cp(82) = 42 : cp(83) = 18
        ' Each stored character is decoded twice, so it must hold EC applied twice to the
        ' original. For instance, "1" is stored as "9", since EC("1") = "A" and EC("A") = "9".
        ' Slot 1 is read as a number with Val.
        k1 = Val(DEC(DEC(CType(Mid(key(cu(1)), cp(1), 1), Char))))
        k2 = DEC(DEC(CType(Mid(key(cu(2)), cp(2), 1), Char)))
        k3 = DEC(DEC(CType(Mid(key(cu(3)), cp(3), 1), Char)))
        Dim iolocux As Integer
        Dim pos As Integer
        ' Slots 2 and 3 hold the tens and units digits of the length of the field that starts at
        ' slot 4; "2" and "3" give 23. Val returns 0 for a character that is not a digit.
        iolocux = 10 * Val(k2) + Val(k3)
        ' Space(n) preallocates the string so each Mid assignment can replace one character in
        ' place, because the Mid statement never lengthens a string.
        p2 = Space(iolocux)
        ' This field starts at slot 4. With a length of 44 it ends at slot 47, just before the
        ' next length digits at slot 48.
        For pos = 1 To iolocux
            Mid(p2, pos, 1) = DEC(DEC(CType(Mid(key(cu(3 + pos)), cp(3 + pos), 1), Char)))
        Next pos
        ik1 = DEC(DEC(CType(Mid(key(cu(48)), cp(48), 1), Char)))
        ik2 = DEC(DEC(CType(Mid(key(cu(49)), cp(49), 1), Char)))
        Dim szcomppuren As Integer
        ' The second field has its length digits in slots 48-49 and its characters from slot 50,
        ' decoded the same way.
        szcomppuren = 10 * Val(ik1) + Val(ik2)
        p1 = Space(szcomppuren)
        For pos = 1 To szcomppuren
            Mid(p1, pos, 1) = DEC(DEC(CType(Mid(key(cu(49 + pos)), cp(49 + pos), 1), Char)))
        Next pos
        ' Slot 67 holds one character, and slots 68 to 82 hold a fixed-width 15-character field.
        ' These two become Form1.P and Form1.L on a match.
        ik3 = DEC(DEC(CType(Mid(key(cu(67)), cp(67), 1), Char)))
        p3 = Space(15)
        For pos = 1 To 15
            Mid(p3, pos, 1) = DEC(DEC(CType(Mid(key(cu(67 + pos)), cp(67 + pos), 1), Char)))
        Next pos
        Dim szCDFOLSENI As Integer
        ' Slot 83 is the last entry of the tables and is read as a digit with Val.
        szCDFOLSENI = Val(DEC(DEC(CType(Mid(key(cu(83)), cp(83), 1), Char))))
        Dim DrivSerObj2 As Short
        DrivSerObj2 = 0
        ' Drive index 0 and the mask string are passed as they are to HDiskInfo.GetSerialNumber,
        ' and its result is the value compared below.
        serial = HDiskInfo.GetSerialNumber(DrivSerObj2, "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX")
        ' RemoveTrailingBlank is called only when the string is not empty after
        ' RemoveLeadingBlank.
        RemoveLeadingBlank(serial)
        If serial <> "" Then
            RemoveTrailingBlank(serial)
        End If
        ' Truncating to 44 characters matches the largest field that fits between slot 4 and slot
        ' 47, so a longer result can still match on its first 44 characters.
        serial = Left(serial, 44)
        I = 1
        ' String equality here needs the same length and the same characters as the field decoded
        ' from slot 4 onward.
        If serial = p2 Then
            THRU = True
            ' Only on a match are the slot-67 character and the 15-character field handed to
            ' Form1.
            Form1.P = ik3
            Form1.L = p3
        Else
            ' On a mismatch both Form1 fields are set to empty strings, so no values from an
            ' earlier successful check remain.
            THRU = False
            Form1.P = ""
            Form1.L = ""
        End If
    End Function

End Module

Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer

Partial Module Funkcije


  ''' <summary>
  ''' Spells a money amount in Croatian: whole kuna in words and lipa as "NN/100", e.g. 7.25 gives
  ''' "sedam kuna i 25/100". Only the nine integer digits nearest the decimal point are read, so the
  ''' range is up to 999,999,999.99.
  ''' </summary>
  Function slovimaB(ByVal broj) As String
    ' tizrazivanje broja kao teksta
    ' prihvaca parametre u formatu 0000.00
    Dim Hrvatski As String
    Dim FBroj As String
    Dim lService As String
    Dim stoti As String
    Dim Duljina As Object
    Dim HrKuna As Object
    Dim HrKune As Object
    Dim Tisuce As Object
    Dim pohrani As Object
    ' "Fixed" rounds to two decimals and adds no grouping separators, so every digit sits at a
    ' fixed offset from the end: last = hundredths, -1 = tenths, -2 = separator, -3 = units, up to
    ' -11 = hundreds of millions.
    FBroj = Format(broj, "Fixed")
    Hrvatski = " para"
    lService = Microsoft.VisualBasic.Right(FBroj, 1)
    If lService = "0" Then Hrvatski = " 00/100"
    If lService = "1" Then Hrvatski = " 01/100"
    If lService = "2" Then Hrvatski = " 02/100"
    If lService = "3" Then Hrvatski = " 03/100"
    If lService = "4" Then Hrvatski = " 04/100"
    If lService = "5" Then Hrvatski = " 05/100"
    If lService = "6" Then Hrvatski = " 06/100"
    If lService = "7" Then Hrvatski = " 07/100"
    If lService = "8" Then Hrvatski = " 08/100"
    If lService = "9" Then Hrvatski = " 09/100"
    ' stoti keeps the hundredths without a leading zero, so the tenths digit can be put in front
    ' of it further down, e.g. "2" & "5/100".
    If lService = "0" Then stoti = "0/100"
    If lService = "1" Then stoti = "1/100"
    If lService = "2" Then stoti = "2/100"
    If lService = "3" Then stoti = "3/100"
    If lService = "4" Then stoti = "4/100"
    If lService = "5" Then stoti = "5/100"
    If lService = "6" Then stoti = "6/100"
    If lService = "7" Then stoti = "7/100"
    If lService = "8" Then stoti = "8/100"
    If lService = "9" Then stoti = "9/100"
    Duljina = Len(FBroj)
    lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 1, 1)
    ' A tenths digit of 1 means 10 to 19 lipa, so both digits are read again as a pair.
    If lService = "1" Then
      lService = Microsoft.VisualBasic.Right(FBroj, 2)
      If lService = "00" Then Hrvatski = " 00/100"
      If lService = "10" Then Hrvatski = " 10/100"
      If lService = "11" Then Hrvatski = " 11/100"
      If lService = "12" Then Hrvatski = " 12/100"
      If lService = "13" Then Hrvatski = " 13/100"
      If lService = "14" Then Hrvatski = " 14/100"
      If lService = "15" Then Hrvatski = " 15/100"
      If lService = "16" Then Hrvatski = " 16/100"
      If lService = "17" Then Hrvatski = " 17/100"
      If lService = "18" Then Hrvatski = " 18/100"
      If lService = "19" Then Hrvatski = " 19/100"
    End If
    ' With tenths 0 the " 0X/100" set above stands. lService now holds two characters, so none of
    ' the single-digit tests below match.
    If lService = "0" Then
      lService = Microsoft.VisualBasic.Right(FBroj, 2)
      If lService = "00" Then Hrvatski = " 00/100"
    End If
    If lService = "2" Then Hrvatski = "2" & stoti
    If lService = "3" Then Hrvatski = "3" & stoti
    If lService = "4" Then Hrvatski = "4" & stoti
    If lService = "5" Then Hrvatski = "5" & stoti
    If lService = "6" Then Hrvatski = "6" & stoti
    If lService = "7" Then Hrvatski = "7" & stoti
    If lService = "8" Then Hrvatski = "8" & stoti
    If lService = "9" Then Hrvatski = "9" & stoti
    ' pohrani keeps the lipa text so the teen branch below can rebuild the string without the unit
    ' word.
    pohrani = Hrvatski
    Hrvatski = " kuna i " & Hrvatski
    HrKuna = " kuna i " + pohrani
    ' Always true, because "Fixed" gives at least "0.00". A unit digit of 0 adds no word.
    If Duljina > 3 Then lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 3, 1)
    If lService = "1" Then Hrvatski = "jedan" + HrKuna
    If lService = "2" Then Hrvatski = "dva" & Hrvatski
    If lService = "3" Then Hrvatski = "tri" & Hrvatski
    If lService = "4" Then Hrvatski = "četiri" & Hrvatski
    If lService = "5" Then Hrvatski = "pet" & Hrvatski
    If lService = "6" Then Hrvatski = "šest" & Hrvatski
    If lService = "7" Then Hrvatski = "sedam" & Hrvatski
    If lService = "8" Then Hrvatski = "osam" & Hrvatski
    If lService = "9" Then Hrvatski = "devet" & Hrvatski
    If Duljina > 4 Then
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 4, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If

    ' 10 to 19 replace the whole string, dropping the unit word added above. The two-character
    ' lService then skips the tens tests.
    If lService = "1" Then
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 4, 2)
      If lService = "10" Then Hrvatski = "deset kuna i " + pohrani
      If lService = "11" Then Hrvatski = "jedanaest kuna i " + pohrani
      If lService = "12" Then Hrvatski = "dvanaest kuna i " + pohrani
      If lService = "13" Then Hrvatski = "trinaest kuna i " + pohrani
      If lService = "14" Then Hrvatski = "četrnaest kuna i " + pohrani
      If lService = "15" Then Hrvatski = "petnaest kuna i " + pohrani
      If lService = "16" Then Hrvatski = "šesnaest kuna i " + pohrani
      If lService = "17" Then Hrvatski = "sedamnaest kuna i " + pohrani
      If lService = "18" Then Hrvatski = "osamnaest kuna i " + pohrani
      If lService = "19" Then Hrvatski = "devetnaest kuna i " + pohrani
    End If


    If lService = "2" Then Hrvatski = "dvadeset" & Hrvatski
    If lService = "3" Then Hrvatski = "trideset" & Hrvatski
    If lService = "4" Then Hrvatski = "četrdeset" & Hrvatski
    If lService = "5" Then Hrvatski = "pedeset" & Hrvatski
    If lService = "6" Then Hrvatski = "šezdeset" & Hrvatski
    If lService = "7" Then Hrvatski = "sedamdeset" & Hrvatski
    If lService = "8" Then Hrvatski = "osamdeset" & Hrvatski
    If lService = "9" Then Hrvatski = "devedeset" & Hrvatski

    ' pohrani now holds everything from the last two integer digits down. A hundreds digit of 0
    ' restores it, which drops " stotina ".
    pohrani = Hrvatski

    ' Two forms are needed because 2 to 4 take "stotine" and the other digits take "stotina", e.g.
    ' 300 is "tri stotine" and 500 is "pet stotina".
    If Duljina > 5 Then
      Hrvatski = " stotina " & Hrvatski
      HrKune = " stotine " + pohrani
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 5, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If

    If lService = "0" Then Hrvatski = pohrani
    If lService = "1" Then Hrvatski = "jedna" & Hrvatski
    If lService = "2" Then Hrvatski = "dvije" + HrKune
    If lService = "3" Then Hrvatski = "tri" + HrKune
    If lService = "4" Then Hrvatski = "četiri" + HrKune
    If lService = "5" Then Hrvatski = "pet" & Hrvatski
    If lService = "6" Then Hrvatski = "šest" & Hrvatski
    If lService = "7" Then Hrvatski = "sedam" & Hrvatski
    If lService = "8" Then Hrvatski = "osam" & Hrvatski
    If lService = "9" Then Hrvatski = "devet" & Hrvatski

    pohrani = Hrvatski

    ' Same split for thousands: 2 to 4 take "tisuće", the other digits take "tisuća".
    If Duljina > 6 Then
      If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(FBroj, Duljina - 6), 3) <> "000" Then Hrvatski = " tisuća " & Hrvatski
      Tisuce = " tisuće " + pohrani
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 6, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If

    ' pohrani already includes " tisuća ", so the teen branch gives e.g. "dvanaest tisuća ...". A
    ' thousands digit of 0 keeps " tisuća " so that a tens word can go in front, e.g. 20000
    ' becomes "dvadeset tisuća ...".
    pohrani = Hrvatski

    If lService = "1" Then Hrvatski = "jedna" & Hrvatski
    If lService = "2" Then Hrvatski = "dvije" + Tisuce
    If lService = "3" Then Hrvatski = "tri" + Tisuce
    If lService = "4" Then Hrvatski = "četiri" + Tisuce
    If lService = "5" Then Hrvatski = "pet" & Hrvatski
    If lService = "6" Then Hrvatski = "šest" & Hrvatski
    If lService = "7" Then Hrvatski = "sedam" & Hrvatski
    If lService = "8" Then Hrvatski = "osam" & Hrvatski
    If lService = "9" Then Hrvatski = "devet" & Hrvatski

    If Duljina > 7 Then
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 7, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If

    If lService = "1" Then
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 7, 2)
      If lService = "10" Then Hrvatski = "deset " + pohrani
      If lService = "11" Then Hrvatski = "jedanaest " + pohrani
      If lService = "12" Then Hrvatski = "dvanaest " + pohrani
      If lService = "13" Then Hrvatski = "trinaest " + pohrani
      If lService = "14" Then Hrvatski = "četrnaest " + pohrani
      If lService = "15" Then Hrvatski = "petnaest " + pohrani
      If lService = "16" Then Hrvatski = "šesnaest " + pohrani
      If lService = "17" Then Hrvatski = "sedamnaest " + pohrani
      If lService = "18" Then Hrvatski = "osamnaest " + pohrani
      If lService = "19" Then Hrvatski = "devetnaest " + pohrani
    End If

    If lService = "2" Then Hrvatski = "dvadeset" & Hrvatski
    If lService = "3" Then Hrvatski = "trideset" & Hrvatski
    If lService = "4" Then Hrvatski = "četrdeset" & Hrvatski
    If lService = "5" Then Hrvatski = "pedeset" & Hrvatski
    If lService = "6" Then Hrvatski = "šezdeset" & Hrvatski
    If lService = "7" Then Hrvatski = "sedamdeset" & Hrvatski
    If lService = "8" Then Hrvatski = "osamdeset" & Hrvatski
    If lService = "9" Then Hrvatski = "devedeset" & Hrvatski

    ' Saved before the hundred-thousands word is added, so that a digit of 0 falls back to the
    ' thousands text.
    pohrani = Hrvatski

    If Duljina > 8 Then
      Hrvatski = " stotina " & Hrvatski
      Tisuce = " stotine " + pohrani
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 8, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If
    If lService = "0" Then Hrvatski = pohrani
    If lService = "1" Then Hrvatski = "jedna" & Hrvatski
    If lService = "2" Then Hrvatski = "dvije" + Tisuce
    If lService = "3" Then Hrvatski = "tri" + Tisuce
    If lService = "4" Then Hrvatski = "četiri" + Tisuce
    If lService = "5" Then Hrvatski = "pet" & Hrvatski
    If lService = "6" Then Hrvatski = "šest" & Hrvatski
    If lService = "7" Then Hrvatski = "sedam" & Hrvatski
    If lService = "8" Then Hrvatski = "osam" & Hrvatski
    If lService = "9" Then Hrvatski = "devet" & Hrvatski

    pohrani = Hrvatski

    ' The millions digit uses the masculine forms "jedan" and "dva", unlike the feminine "jedna"
    ' and "dvije" used for hundreds and thousands.
    If Duljina > 9 Then
      Hrvatski = " miliona " & Hrvatski
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 9, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If
    If lService = "0" Then Hrvatski = " miliona " & pohrani
    If lService = "1" Then Hrvatski = "jedan" & Hrvatski
    If lService = "2" Then Hrvatski = "dva" & Hrvatski
    If lService = "3" Then Hrvatski = "tri" & Hrvatski
    If lService = "4" Then Hrvatski = "četiri" & Hrvatski
    If lService = "5" Then Hrvatski = "pet" & Hrvatski
    If lService = "6" Then Hrvatski = "šest" & Hrvatski
    If lService = "7" Then Hrvatski = "sedam" & Hrvatski
    If lService = "8" Then Hrvatski = "osam" & Hrvatski
    If lService = "9" Then Hrvatski = "devet" & Hrvatski

    If Duljina > 10 Then
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 10, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If
    ' The teen branch names the millions itself, because pohrani is the text from
    ' hundred-thousands down and holds no millions word.
    If lService = "1" Then
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 10, 2)
      If lService = "10" Then Hrvatski = "deset milijuna " + pohrani
      If lService = "11" Then Hrvatski = "jedanaest milijuna " + pohrani
      If lService = "12" Then Hrvatski = "dvanaest milijuna " + pohrani
      If lService = "13" Then Hrvatski = "trinaest milijuna " + pohrani
      If lService = "14" Then Hrvatski = "četrnaest milijuna " + pohrani
      If lService = "15" Then Hrvatski = "petnaest milijuna " + pohrani
      If lService = "16" Then Hrvatski = "šesnaest milijuna " + pohrani
      If lService = "17" Then Hrvatski = "sedamnaest milijuna " + pohrani
      If lService = "18" Then Hrvatski = "osamnaest milijuna " + pohrani
      If lService = "19" Then Hrvatski = "devetnaest milijuna " + pohrani
    End If

    If lService = "2" Then Hrvatski = "dvadeset" & Hrvatski
    If lService = "3" Then Hrvatski = "trideset" & Hrvatski
    If lService = "4" Then Hrvatski = "četrdeset" & Hrvatski
    If lService = "5" Then Hrvatski = "pedeset" & Hrvatski
    If lService = "6" Then Hrvatski = "šezdeset" & Hrvatski
    If lService = "7" Then Hrvatski = "sedamdeset" & Hrvatski
    If lService = "8" Then Hrvatski = "osamdeset" & Hrvatski
    If lService = "9" Then Hrvatski = "devedeset" & Hrvatski
    pohrani = Hrvatski

    ' This is the last group read, the hundreds of millions, and any digit further left is
    ' ignored.
    If Duljina > 11 Then
      Hrvatski = " stotina " & Hrvatski
      Tisuce = " stotine " + pohrani
      lService = Microsoft.VisualBasic.Mid(FBroj, Duljina - 11, 1)
    Else
      slovimaB = Hrvatski
      Exit Function
    End If
    If lService = "0" Then Hrvatski = pohrani
    If lService = "1" Then Hrvatski = "jedna" & Hrvatski
    If lService = "2" Then Hrvatski = "dvije" + Tisuce
    If lService = "3" Then Hrvatski = "tri" + Tisuce
    If lService = "4" Then Hrvatski = "četiri" + Tisuce
    If lService = "5" Then Hrvatski = "pet" & Hrvatski
    If lService = "6" Then Hrvatski = "šest" & Hrvatski
    If lService = "7" Then Hrvatski = "sedam" & Hrvatski
    If lService = "8" Then Hrvatski = "osam" & Hrvatski
    If lService = "9" Then Hrvatski = "devet" & Hrvatski

    slovimaB = Hrvatski
  End Function


End Module

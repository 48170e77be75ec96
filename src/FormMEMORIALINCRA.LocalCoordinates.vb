' Computes a meridian convergence for the point held in VLACM/VLOCM and converts the polygon in
' XCOORDX/XCOORDY to a local plane around its mean point. CALCULA_CONVERGENCIAX stores its result
' as degree-minute-second text in VCM. CALCULA_LOCAL fills the XCOORDTL*, XDIST*, XAZM* arrays and
' the perimeter and area strings. Both routines take the ellipsoid axes from IDATUM and the
' meridian from the negated ComboBox4 value. CALCULA_LOCAL assigns the PI member, and
' CALCULA_CONVERGENCIAX also reads PI, so its result depends on that assignment, or another one,
' having run first.
Imports System.Math
Imports Microsoft.VisualBasic
Imports acadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.Runtime
Imports acRtEd = Autodesk.AutoCAD.EditorInput.Editor
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports acCmClr = Autodesk.AutoCAD.Colors.Color
Imports acadDb = Autodesk.AutoCAD.DatabaseServices

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds grid coordinates for the point with transverse Mercator series scaled by 0.9996,
    ''' inverts the northing back to a latitude, and evaluates the convergence series at that
    ''' latitude.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIAX()
        Dim LAT As Double = VLACM
        Dim LON As Double = VLOCM
        Dim CONVINI As Double
        ' MC is the negated combo value; every longitude difference below is taken as LONDEC - MC.
        Dim MC As Double = Val(ComboBox4.Text) * -1
        Dim CONVERG, RAD2GR, GRLON, GRLAT, LATAPROX, MSLON, MSLAT, SEG2RAD, DERIV, MINLON, MINLAT, COEF1, LONDEC, LATDEC, COEF2, COEF3, COEF4, COEF5, SERIE1, SERIE2, SERIE3, SERIE4, DELTA0, SEMIEIXOA, SEMIEIXOB As Double
        ' Each IDATUM from 0 to 3 sets one pair of semi-axes; any other value leaves both at zero.
        If IDATUM = 0 Then
            SEMIEIXOA = 6378160
            SEMIEIXOB = 6356774.71919531
        End If
        If IDATUM = 1 Then
            SEMIEIXOA = 6378388
            SEMIEIXOB = 6356911.94612795
        End If
        If IDATUM = 2 Then
            SEMIEIXOA = 6378137
            SEMIEIXOB = 6356752.31424518
        End If
        If IDATUM = 3 Then
            SEMIEIXOA = 6378137
            SEMIEIXOB = 6356752.31414
        End If
        Dim SERIE5, DELTALAT, LATPE, RAION2, TANLAT As Double
        Dim EIXOA As Double = SEMIEIXOA
        Dim EIXOB As Double = SEMIEIXOB
        ' First eccentricity, sqrt(a² - b²) / a; E2 to E10 are its even powers, which feed the
        ' arc-length coefficients CA to CF.
        Dim EXC As Double = Sqrt(EIXOA ^ 2 - EIXOB ^ 2) / EIXOA
        Dim EXC2 As Double = EXC ^ 2
        Dim EXCL, EXCL2, KA, KB, ETA, TERMO5, CA, CB, CC, CD, CE, CF, KC, KD, TERMO3, TERMO1 As Double
        Dim E1 As Double = EXC
        Dim E2 As Double = E1 ^ 2
        Dim E4 As Double = E1 ^ 4
        Dim E6 As Double = E1 ^ 6
        Dim E8 As Double = E1 ^ 8
        Dim E10 As Double = E1 ^ 10
        CB = 0.75 * E2 + 0.9375 * E4 + 1.025390625 * E6 + 1.07666015625 * E8 + 1.1103057861328125 * E10
        KB = CB * EIXOA * (1 - EXC2) / 2
        CA = 1 + 0.75 * E2 + 0.703125 * E4 + 0.68359375 * E6 + 0.67291259765625 * E8 + 0.6661834716796875 * E10
        ' KA is the leading arc term per degree, so KA * RAD2GR is that term per radian; KB to KF
        ' hold the sine-term amplitudes, each already divided by its multiple of the angle.
        KA = CA * EIXOA * (1 - EXC2) * PI / 180
        RAD2GR = 180 / (Atan(1) * 4)
        ' LON and LAT come packed as DD.MMSS. For LAT = -23.3015: GRLAT = -23, MSLAT = -30.15, Int
        ' gives -31, so MINLAT = -30/60 and LATDEC = -23 - 0.5 - 15/3600 = -23.504167. Positive
        ' 23.3015 gives +23.504167.
        If LON < 0 Then GRLON = 1 + Int(LON) Else GRLON = Int(LON)
        MSLON = (LON - GRLON) * 100
        If Int(MSLON) < 0 Then
            MINLON = Int(MSLON + 1) / 60
            LONDEC = GRLON + MINLON + (MSLON - (1 + Int(MSLON))) * 100 / 3600
        Else
            MINLON = Int(MSLON) / 60
            LONDEC = GRLON + MINLON + (MSLON - Int(MSLON)) * 100 / 3600
        End If
        CC = 0.234375 * E4 + 0.41015625 * E6 + 0.538330078125 * E8 + 0.63446044921875 * E10
        CD = 0.068359375 * E6 + 0.15380859375 * E8 + 0.23792266845703125 * E10
        CE = 0.01922607421875 * E8 + 0.0528717041015625 * E10
        CF = 0.00528717041015625 * E10
        If LAT < 0 Then GRLAT = 1 + Int(LAT) Else GRLAT = Int(LAT)
        MSLAT = (LAT - GRLAT) * 100
        If Int(MSLAT) < 0 Then
            MINLAT = Int(MSLAT + 1) / 60
            LATDEC = GRLAT + MINLAT + (MSLAT - (1 + Int(MSLAT))) * 100 / 3600
        Else
            MINLAT = Int(MSLAT) / 60
            LATDEC = GRLAT + MINLAT + (MSLAT - Int(MSLAT)) * 100 / 3600
        End If
        Dim KE, KF, CONVGR, CONVABS, CONVG, CONVMD, CONVMIN, CONVSEG, CONVSEGF, CONVNEG, GRLAT2, MSLAT2, MINLAT2, LATDEC2, NORTE1, NORTE2, NORTE3, LESTE1, LESTE2, NORTE4, LESTE3, NORTE, LESTE, GRLON2 As Double
        ' Unpacks the same LON again, so LONDEC2 equals LONDEC; LATDEC2 below likewise equals
        ' LATDEC.
        If LON < 0 Then GRLON2 = 1 + Int(LON) Else GRLON2 = Int(LON)
        Dim MSLON2 As Double = (LON - GRLON2) * 100
        Dim MINLON2, LONDEC2 As Double
        If Int(MSLON2) < 0 Then
            MINLON2 = Int(MSLON2 + 1) / 60
            LONDEC2 = GRLON2 + MINLON2 + (MSLON2 - (1 + Int(MSLON2))) * 100 / 3600
        Else
            MINLON2 = Int(MSLON2) / 60
            LONDEC2 = GRLON2 + MINLON2 + (MSLON2 - Int(MSLON2)) * 100 / 3600
        End If
        ' Prime-vertical radius of curvature at LATDEC, which is converted from degrees here.
        Dim RAION As Double = EIXOA / Sqrt(1 - EXC2 * Sin(LATDEC * PI / 180) ^ 2)
        ' Multiplying the arc by Sign(LATDEC) makes NORTE1 the arc length for the absolute
        ' latitude, so southern points also get a positive northing.
        NORTE1 = 0.9996 * (EIXOA * (1 - EXC2) * (CA * (LATDEC * PI / 180) - 0.5 * CB * Sin(2 * RADIANOS(LATDEC)) + 0.25 * CC * Sin(4 * RADIANOS(LATDEC)) - 0.16666666666666666 * CD * Sin(6 * RADIANOS(LATDEC)) + 0.125 * CE * Sin(8 * RADIANOS(LATDEC)) - 0.1 * CF * Sin(10 * RADIANOS(LATDEC))) * Sign(LATDEC))
        ' NORTE2 to NORTE4 add the even-power terms. The longitude difference is measured in units
        ' of 10,000 arc-seconds and made positive by multiplying it by its own sign.
        NORTE2 = RAION * Sin(RADIANOS(LATDEC * Sign(LATDEC))) * Cos(RADIANOS(LATDEC * Sign(LATDEC))) * 2.35044305389E-11 / 2 * 99960000.0 * ((LONDEC - MC) * 3600 * 0.0001 * Sign((LONDEC - MC) * 3600 * 0.0001)) ^ 2
        EXCL = Sqrt(EIXOA ^ 2 - EIXOB ^ 2) / EIXOB
        EXCL2 = EXCL ^ 2
        If LAT < 0 Then GRLAT2 = 1 + Int(LAT) Else GRLAT2 = Int(LAT)
        MSLAT2 = (LAT - GRLAT2) * 100
        If Int(MSLAT2) < 0 Then
            MINLAT2 = Int(MSLAT2 + 1) / 60
            LATDEC2 = GRLAT2 + MINLAT2 + (MSLAT2 - (1 + Int(MSLAT2))) * 100 / 3600
        Else
            MINLAT2 = Int(MSLAT2) / 60
            LATDEC2 = GRLAT2 + MINLAT2 + (MSLAT2 - Int(MSLAT2)) * 100 / 3600
        End If
        NORTE3 = 5.5245825495862E-22 * RAION * Sin(RADIANOS(LATDEC * Sign(LATDEC))) * Cos(RADIANOS(LATDEC * Sign(LATDEC))) ^ 3 / 24 * (5 - Tan(RADIANOS(LATDEC * Sign(LATDEC))) ^ 2 + 9 * EXCL2 * Cos(RADIANOS(LATDEC * Sign(LATDEC))) ^ 2 + 4 * EXCL2 ^ 2 * Cos(RADIANOS(LATDEC * Sign(LATDEC))) ^ 4) * 0.9996 * 1.0E+16 * ((LONDEC - MC) * 3600 * 0.0001 * Sign((LONDEC - MC) * 3600 * 0.0001)) ^ 4
        NORTE4 = 1.29852166793243E-32 * RAION * (Sin(RADIANOS(LATDEC2 * Sign(LATDEC2))) * (Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 5 / 720) * (61 - 58 * Tan(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2 + Tan(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 4 + 270 * EXCL2 * Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2 - 330 * EXCL2 * Sin(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2) * 0.9996 * 1.0E+24) * (0.0001 * (MC * Sign(MC) - LONDEC2 * Sign(LONDEC2)) * 3600 * Sign(0.0001 * (LONDEC2 * Sign(MC) - MC * Sign(LONDEC2)) * 3600)) ^ 6
        NORTE = NORTE1 + NORTE2 + NORTE3 + NORTE4
        ' Divides out the 0.9996 scale and the per-radian arc factor, so LATAPROX is a first
        ' latitude guess in radians.
        LATAPROX = NORTE / (0.9996 * KA * RAD2GR)
        KC = CC * EIXOA * (1 - EXC2) / 4
        KD = CD * EIXOA * (1 - EXC2) / 6
        KE = CE * EIXOA * (1 - EXC2) / 8
        KF = CF * EIXOA * (1 - EXC2) / 10
        ' DERIV is the slope of the unscaled arc with respect to latitude at LATAPROX. DELTA0 is
        ' the matching Newton correction, and SERIE1 to SERIE5 refine it as a power series in
        ' DELTA0. LATPE is therefore the latitude whose arc matches NORTE / 0.9996.
        DERIV = KA * RAD2GR - 2 * KB * Cos(2 * LATAPROX) + 4 * KC * Cos(4 * LATAPROX) - 6 * KD * Cos(6 * LATAPROX) + 8 * KE * Cos(8 * LATAPROX) - 10 * KF * Cos(10 * LATAPROX)
        COEF1 = -1 / DERIV * (2 * KB * Sin(2 * LATAPROX) - 8 * KC * Sin(4 * LATAPROX) + 18 * KD * Sin(6 * LATAPROX))
        COEF2 = -1 / DERIV * (1.3333333333333333 * KB * Cos(2 * LATAPROX) - (10.666666666666666 * (KC * Cos(4 * LATAPROX)) + 36 * KD * Cos(6 * LATAPROX)))
        COEF3 = -1 / DERIV * (0.6666666666666666 * KB * Sin(2 * LATAPROX) + 10.666666666666666 * KC * Sin(4 * LATAPROX) - 54 * KD * Sin(6 * LATAPROX))
        COEF4 = -1 / DERIV * (0.26666666666666666 * KB * Cos(2 * LATAPROX) + 8.533333333333333 * KC * Cos(4 * LATAPROX) - 64.8 * KD * Cos(6 * LATAPROX))
        SERIE2 = COEF2 + 2 * COEF1 ^ 2
        SERIE3 = COEF3 + 5 * COEF1 * COEF2 + 5 * COEF1 ^ 3
        SERIE4 = COEF4 + 6 * COEF1 * COEF3 + 3 * COEF2 ^ 2 + 21 * COEF1 ^ 2 * COEF2 + 14 * COEF1 ^ 4
        COEF5 = -1 / DERIV * (0.26666666666666666 * KB * Sin(2 * LATAPROX) - 8.533333333333333 * KC * Sin(4 * LATAPROX) + 64.8 * KD * Sin(6 * LATAPROX))
        SERIE1 = COEF1
        DELTA0 = (KB * Sin(2 * LATAPROX) - KC * Sin(4 * LATAPROX) + KD * Sin(6 * LATAPROX) - KE * Sin(8 * LATAPROX) + KF * Sin(10 * LATAPROX)) / DERIV
        SERIE5 = COEF5 + 7 * (COEF1 * COEF4 + COEF2 * COEF3) + 28 * (COEF1 ^ 2 * COEF3 + COEF1 * COEF2 ^ 2) + 84 * COEF1 ^ 3 * COEF2 + 42 * COEF1 ^ 5
        DELTALAT = DELTA0 + SERIE1 * DELTA0 ^ 2 + SERIE2 * DELTA0 ^ 3 + SERIE3 * DELTA0 ^ 4 + SERIE4 * DELTA0 ^ 5 + SERIE5 * DELTA0 ^ 6
        ' LESTE1 to LESTE3 give the distance from the meridian in odd powers of the longitude
        ' difference. LESTE1 uses the absolute difference, and the sign of the convergence is
        ' applied later from (LONDEC - MC) * LATDEC.
        LESTE1 = RAION * Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) * 4.84813681107636E-06 * 0.9996 * 10000 * ((LONDEC2 - MC) * 3600 * 0.0001 * Sign((LONDEC2 - MC) * 3600 * 0.0001))
        LESTE2 = 1.13952694919095E-16 * RAION * (Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 3 / 6) * (1 - Tan(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2 + EXCL2 * Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2) * 0.9996 * 1.0E+12 * (0.0001 * (MC * Sign(MC) - LONDEC2 * Sign(LONDEC2)) * 3600) ^ 3 * Sign(0.0001 * (MC * Sign(MC) - LONDEC2 * Sign(LONDEC2)) * 3600)
        LESTE3 = 2.6783932024479E-27 * RAION * Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 5 / 120 * (5 - 18 * Tan(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2 + Tan(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 4 + 14 * EXCL2 * Cos(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2 - 58 * EXCL2 * Sin(RADIANOS(LATDEC2 * Sign(LATDEC2))) ^ 2) * 0.9996 * 1.0E+20 * (0.0001 * (MC * Sign(MC) - LONDEC2 * Sign(LONDEC2)) * 3600 * Sign(0.0001 * (MC * Sign(MC) - LONDEC2 * Sign(LONDEC2)) * 3600)) ^ 5
        LESTE = LESTE1 + LESTE2 + LESTE3
        CONVINI = 0
        SEG2RAD = 4.84813681E-06
        LATPE = LATAPROX + DELTALAT
        ' Same radius formula as RAION, but taken at LATPE, which is already in radians.
        RAION2 = EIXOA / (1 - EXC2 * Sin(LATPE) ^ 2) ^ 0.5
        TANLAT = Tan(LATPE)
        ETA = EXCL2 ^ 0.5 * Cos(LATPE)
        ' TERMO1, TERMO3 and TERMO5 are the first-, third- and fifth-power terms in LESTE.
        ' Dividing by SEG2RAD puts them in arc-seconds, and the /3600 below turns their sum into
        ' degrees.
        TERMO5 = (2 + 5 * TANLAT ^ 2 + 3 * TANLAT ^ 4) * LESTE ^ 5 * (Tan(LATPE) / (15 * RAION2 ^ 5 * SEG2RAD * 0.9980015993601282))
        TERMO3 = (1 + TANLAT ^ 2 - ETA ^ 2 - 2 * ETA ^ 4) * -1 * LESTE ^ 3 * (Tan(LATPE) / (3 * RAION2 ^ 3 * SEG2RAD * 0.9988004799360002))
        TERMO1 = Tan(LATPE) / (RAION2 * SEG2RAD * 0.9996) * LESTE
        CONVGR = (TERMO5 + TERMO3 + TERMO1) / 3600
        ' Splits the absolute convergence into whole degrees, whole minutes and seconds.
        CONVABS = Abs(CONVGR)
        If CONVABS < 0 Then CONVG = 1 + Int(CONVABS) Else CONVG = Int(CONVABS)
        CONVMD = (CONVABS - CONVG) * 60
        CONVMIN = Int(CONVMD)
        CONVSEG = Abs(Int(CONVMD) - CONVMD) * 60
        ' The seconds are shifted to the 4th decimal place onward. For 1.2345°: CONVG 1, CONVMD
        ' 14.07, CONVMIN 14, CONVSEG 4.2, CONVSEGF 0.00042, packed 1.14042 and printed as
        ' +01°14'04.20".
        CONVSEGF = CONVSEG / 10000
        ' Packs the convergence as +DD.MMSSss or -DD.MMSSss, with the sign of the longitude offset
        ' times the latitude, as (LON - MC) * sin(LAT). 0.5 degrees gives CONVMIN 30 and 0.30.
        CONVNEG = (CONVMIN / 100 + CONVG + CONVSEGF) * Sign((LONDEC - MC) * LATDEC)
        CONVERG = CONVNEG
        ' The format always writes the sign and two degree digits, followed by six decimals
        ' holding MM, SS and the hundredths of a second.
        VCM = Format(CONVERG, "+00.000000;-00.000000")
        ' The slices rely on the "+00.000000" layout: characters 1-3 hold sign and degrees, 5-6
        ' the minutes. -0.30 becomes -00°30'00.00" plus a trailing space.
        VCM = Mid(VCM, 1, 3) & "°" & Mid(VCM, 5, 2) & "'" & Format(CONVSEGF * 10000, "00.00") & """ "
    End Sub

    ''' <summary>
    ''' Moves every polygon vertex onto a local plane centred on the vertex mean, placed at base
    ''' (150000, 250000). Distances are divided by a per-point factor, and azimuths are rotated by
    ''' CONVMER, which comes from the base routine.
    ''' </summary>
    Private Sub CALCULA_LOCAL()
        Dim I, NP As Integer
        Dim NOMEDATUM As String
        Dim SEMIEIXOA As Double
        Dim NOMEBASE As String
        Dim SEMIEIXOB As Double
        Dim MC As Integer
        Dim XMEDIO, YMEDIO, XBASE, YBASE, ZMEDIO As Double
        Dim MODO As Integer
        Dim ALTBASE As Double
        Dim NOMEPONTO As String
        Dim X1, X2, Y1, Y2, DISTCENTRO, AZCENTRO As Double
        Dim GRAZ, MINAZ As Integer
        Dim SEGAZ, AZTLCENTRO As Double
        Dim GRAZTL, MINAZTL As Integer
        Dim SEGAZTL, DISTTLCENTRO, XTL, YTL, DISTUTM, DISTTL, AZMUTM, AZMTL, AUXBASE1, AUXBASE2, CONVMER, FATOR As Double
        ' Index NP + 1 is read in the area loop, so NP can be at most 9998.
        Dim VETX(9999) As Double
        Dim VETY(9999) As Double
        ' PI is an assignable member here, not Math.PI.
        PI = XPi
        NOMEDATUM = "*"
        If IDATUM = 0 Then
            SEMIEIXOA = 6378160
            SEMIEIXOB = 6356774.71919531
        End If
        If IDATUM = 1 Then
            SEMIEIXOA = 6378388
            SEMIEIXOB = 6356911.94612795
        End If
        If IDATUM = 2 Then
            SEMIEIXOA = 6378137
            SEMIEIXOB = 6356752.31424518
        End If
        If IDATUM = 3 Then
            NOMEDATUM = "SIRGAS2000"
            SEMIEIXOA = 6378137
            SEMIEIXOB = 6356752.31414
        End If
        ' This MC is an Integer, so a fractional combo value is rounded by CInt.
        MC = CInt(Val(ComboBox4.Text) * -1)
        Dim AREAM2, AREAHA As Double
        Dim SOMAX As Double = 0
        Dim SOMAY As Double = 0
        Dim SOMAZ As Double = 0
        ' NP is the number of vertices. The side loop reads index NP as the end of the last side,
        ' so each coordinate array needs XNPT entries. With XNPT = 1 the loops do not run and the
        ' means divide 0 by 0.
        NP = XNPT - 1
        Dim PERIMETRO As Double
        For I = 0 To NP - 1
            SOMAX += Val(XCOORDX(I))
            SOMAY += Val(XCOORDY(I))
            SOMAZ += Val(XCOORDZ(I))
        Next
        NOMEBASE = "BASE"
        XMEDIO = SOMAX / Val(NP)
        YMEDIO = SOMAY / Val(NP)
        ZMEDIO = SOMAZ / Val(NP)
        XBASE = 150000
        YBASE = 250000
        ' MODO is fixed at 1, so the base height and both azimuth rotations below always apply.
        MODO = 1
        If MODO = 1 Then ALTBASE = ZMEDIO
        ' Must run before the per-point loop: the AUXBASE values and CONVMER it returns are passed
        ' to every per-point call and added to the azimuths.
        CALCULA_LOCAL_AUXILIAR_BASE(NOMEDATUM, SEMIEIXOA, SEMIEIXOB, MC, NOMEBASE, XMEDIO, YMEDIO, ZMEDIO, AUXBASE1, AUXBASE2, CONVMER)
        PERIMETRO = 0
        For I = 0 To NP - 1
            NOMEPONTO = XPONTO(I)
            X1 = Val(XCOORDX(I))
            Y1 = Val(XCOORDY(I))
            ' Returns FATOR for this vertex; the centre distance and the side length are both
            ' divided by it.
            CALCULA_LOCAL_AUXILIAR_COORD(NOMEDATUM, SEMIEIXOA, SEMIEIXOB, MC, NOMEBASE, XMEDIO, YMEDIO, ZMEDIO, AUXBASE1, AUXBASE2, NOMEPONTO, X1, Y1, FATOR)
            X2 = Val(XCOORDX(I + 1))
            Y2 = Val(XCOORDY(I + 1))
            DISTUTM = Sqrt((Y2 - Y1) ^ 2 + (X2 - X1) ^ 2)
            ' Converts the side's slope to a grid azimuth clockwise from north. dx = dy = 1 gives
            ' 450 - 45 = 405, which wraps to 45. A westward side (dx < 0, dy = 0) gives 630, which
            ' wraps to 270.
            If X2 - X1 < 0 Then
                AZMUTM = 450 - GRAUS(Atan((Y2 - Y1) / (X2 - X1))) + 180
            Else
                AZMUTM = 450 - GRAUS(Atan((Y2 - Y1) / (X2 - X1)))
            End If
            If AZMUTM > 360 Then AZMUTM -= 360
            If MODO = 1 Then
                ' Only negative sums are lifted by 360. Values above 360 are left as they are,
                ' which does not change the sine and cosine used later.
                If AZMUTM + CONVMER < 0 Then
                    AZMTL = AZMUTM + CONVMER + 360
                Else
                    AZMTL = AZMUTM + CONVMER
                End If
            End If
            ' Azimuth from the mean point to the vertex: Acos of dy / distance covers 0 to 180,
            ' and the west side is mirrored to 360 minus that.
            DISTCENTRO = Sqrt((YMEDIO - Y1) ^ 2 + (XMEDIO - X1) ^ 2)
            If X1 - XMEDIO < 0 Then
                AZCENTRO = 360 - GRAUS(Acos((Y1 - YMEDIO) / DISTCENTRO))
            Else
                AZCENTRO = GRAUS(Acos((Y1 - YMEDIO) / DISTCENTRO))
            End If
            ' x * Sign(x) is the absolute value, and degrees get their sign back afterwards. For
            ' 123.5125 this gives 123°, 30' and 45".
            GRAZ = CInt(Int(AZCENTRO * Sign(AZCENTRO)) * Sign(AZCENTRO))
            MINAZ = CInt(Int((AZCENTRO * Sign(AZCENTRO) - Int(AZCENTRO * Sign(AZCENTRO))) * 60))
            SEGAZ = ((AZCENTRO * Sign(AZCENTRO) - Int(AZCENTRO * Sign(AZCENTRO))) * 60 - Int((AZCENTRO * Sign(AZCENTRO) - Int(AZCENTRO * Sign(AZCENTRO))) * 60)) * 60
            If MODO = 1 Then
                If AZCENTRO + CONVMER < 0 Then
                    AZTLCENTRO = AZCENTRO + CONVMER + 360
                Else
                    AZTLCENTRO = AZCENTRO + CONVMER
                End If
            End If
            GRAZTL = CInt(Int(AZTLCENTRO * Sign(AZTLCENTRO)) * Sign(AZTLCENTRO))
            MINAZTL = CInt(Int((AZTLCENTRO * Sign(AZTLCENTRO) - Int(AZTLCENTRO * Sign(AZTLCENTRO))) * 60))
            SEGAZTL = ((AZTLCENTRO * Sign(AZTLCENTRO) - Int(AZTLCENTRO * Sign(AZTLCENTRO))) * 60 - Int((AZTLCENTRO * Sign(AZTLCENTRO) - Int(AZTLCENTRO * Sign(AZTLCENTRO))) * 60)) * 60
            ' Polar to rectangular: sine gives the east offset and cosine the north offset from
            ' the base point.
            DISTTLCENTRO = DISTCENTRO / FATOR
            XTL = Sin(RADIANOS(AZTLCENTRO)) * DISTTLCENTRO + XBASE
            YTL = Cos(RADIANOS(AZTLCENTRO)) * DISTTLCENTRO + YBASE
            VETX(I) = XTL
            VETY(I) = YTL
            ' NCDC selects 0 to 4 decimals; any other value leaves the strings as they were.
            If NCDC = 0 Then XCOORDTLX(I) = VETX(I).ToString("F0")
            If NCDC = 1 Then XCOORDTLX(I) = VETX(I).ToString("F1")
            If NCDC = 2 Then XCOORDTLX(I) = VETX(I).ToString("F2")
            If NCDC = 3 Then XCOORDTLX(I) = VETX(I).ToString("F3")
            If NCDC = 4 Then XCOORDTLX(I) = VETX(I).ToString("F4")
            If NCDC = 0 Then XCOORDTLY(I) = VETY(I).ToString("F0")
            If NCDC = 1 Then XCOORDTLY(I) = VETY(I).ToString("F1")
            If NCDC = 2 Then XCOORDTLY(I) = VETY(I).ToString("F2")
            If NCDC = 3 Then XCOORDTLY(I) = VETY(I).ToString("F3")
            If NCDC = 4 Then XCOORDTLY(I) = VETY(I).ToString("F4")
            ' The local side length is summed into the perimeter.
            DISTTL = DISTUTM / FATOR
            PERIMETRO += DISTTL
            ' NCDD selects 0 to 4 decimals for both distances in the same way.
            If NCDD = 0 Then XDISTUTM(I) = DISTUTM.ToString("F0")
            If NCDD = 1 Then XDISTUTM(I) = DISTUTM.ToString("F1")
            If NCDD = 2 Then XDISTUTM(I) = DISTUTM.ToString("F2")
            If NCDD = 3 Then XDISTUTM(I) = DISTUTM.ToString("F3")
            If NCDD = 4 Then XDISTUTM(I) = DISTUTM.ToString("F4")
            If NCDD = 0 Then XDISTTL(I) = DISTTL.ToString("F0")
            If NCDD = 1 Then XDISTTL(I) = DISTTL.ToString("F1")
            If NCDD = 2 Then XDISTTL(I) = DISTTL.ToString("F2")
            If NCDD = 3 Then XDISTTL(I) = DISTTL.ToString("F3")
            If NCDD = 4 Then XDISTTL(I) = DISTTL.ToString("F4")
            XAZMUTM(I) = FCDEGGMS(AZMUTM, NCDA, "")
            XAZMTL(I) = FCDEGGMS(AZMTL, NCDA, "")
        Next
        XPERILOCAL = PERIMETRO.ToString("F3")
        ' Closes the ring by copying the first vertex to index NP; this closing coordinate is
        ' always written with 3 decimals.
        VETX(NP) = VETX(0)
        VETY(NP) = VETY(0)
        XCOORDTLX(NP) = VETX(0).ToString("F3")
        XCOORDTLY(NP) = VETY(0).ToString("F3")
        SOMAX = 0
        SOMAY = 0
        ' Shoelace sums. At I = NP the partner index NP + 1 was never written and is zero, so that
        ' step adds nothing.
        For I = 0 To NP
            SOMAX += VETX(I) * VETY(I + 1)
            SOMAY += VETY(I) * VETX(I + 1)
        Next
        ' Half the absolute shoelace difference gives square metres; dividing by 10,000 gives
        ' hectares.
        AREAM2 = Abs((SOMAX - SOMAY) / 2 / 1)
        XAREALOCM2 = AREAM2.ToString("F5")
        AREAHA = Abs((SOMAX - SOMAY) / 2 / 10000)
        XAREALOCHA = AREAHA.ToString("F5")
    End Sub
End Class

' Converts a UTM easting and northing into geographic latitude and longitude, and stores the
' results in form fields as decimal degrees and as degree-minute-second text. CONVERTE_UTMGEO
' picks the ellipsoid axes by datum index and builds series coefficients from the third
' flattening. It then maps the scaled grid coordinates back to conformal latitude and longitude,
' and recovers geodetic latitude with Newton steps that call ATanH. VUTMX, VUTMY, NCDC, NCDG,
' IDATUM and the two combo boxes must be set before the call, because they are read but never
' assigned here.
Imports System.Globalization

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses ComboBox4 as the central meridian in degrees and ComboBox3 as the hemisphere letter,
    ''' and writes VLOD, VLO, VLODEC, VLOCM, VLAD, VLA, VLADEC and VLACM instead of returning a
    ''' value.
    ''' </summary>
    Private Sub CONVERTE_UTMGEO()
        Dim CTE_X As Double
        Dim CTE_Y As Double
        ' Rounds to NCDC decimals by formatting with an en-US period and parsing back with Val,
        ' which reads a period as the decimal point; e.g. 712345.678 with NCDC 2 becomes
        ' 712345.68.
        CTE_X = Val(Val(VUTMX).ToString("F" & NCDC, System.Globalization.CultureInfo.CreateSpecificCulture("en-US")))
        CTE_Y = Val(Val(VUTMY).ToString("F" & NCDC, System.Globalization.CultureInfo.CreateSpecificCulture("en-US")))
        Dim LMC_CME As Integer = CInt(Val(ComboBox4.Text))
        Dim HEMIS As Integer
        Dim e2, AE, BE, AE1, OE, BE1, BE2, LN, LC0, N, NE, _
        E, Q, X, C, DTCHI, DTQ, DTZ, KS, LD, LS, AC, AC1, BE_N, _
        AS_C, DTU, DTLAT, DTLAT1, GANS, CHIC, DTE, E1, EC1, EC2, EC3, EC4, EC5, EC6, _
        PIE, LATITU, SG2, SG3, SG4, LONGITU, LONGITU1, LONGITU2 As Double
        Dim SINAL As String
        Dim DTLATCM, LATITUCM As Integer
        Dim LATITUCS As Double
        Dim LATITUGCM As String
        Dim DTLONGCM, LONGITUCM As Integer
        Dim LONGITUCS As Double
        Dim LONGITUGCM As String
        Dim LONGITUC, LATITUC As Double
        Dim LONGITUGRAU, LONGITUMIN, LONGITUGS As String
        Dim LATITUGRAU, LATITUMIN, LATITUGS As String
        Dim OKCONF As Boolean = True
        ' Negating the central meridian turns it into a west longitude: 45 in ComboBox4 becomes
        ' -45, and the computed offset is added to it later.
        LMC_CME = LMC_CME * (-1)
        Dim VERSUL As Boolean = False

        ' Any text other than "N" leaves HEMIS at 0, and the branches below then handle the point
        ' as southern.
        If ComboBox3.Text = "N" Then HEMIS = 1
        If ComboBox3.Text = "S" Then HEMIS = -1
        ' Sets the semi-major axis AE and semi-minor axis BE in metres by datum index; any other
        ' IDATUM leaves both at zero, so every later quantity is NaN.
        If IDATUM = 0 Then
            AE = 6378160.0
            BE = 6356774.71919531
        End If
        If IDATUM = 1 Then
            AE = 6378388.0
            BE = 6356911.94612795
        End If
        If IDATUM = 2 Then
            AE = 6378137.0
            BE = 6356752.31424518
        End If
        If IDATUM = 3 Then
            AE = 6378137.0
            BE = 6356752.31414036
        End If
        ' e2 holds the first eccentricity itself, not its square; AE1 reuses it in the Newton
        ' steps.
        e2 = Math.Sqrt(1.0 - (BE / AE) ^ 2)
        AE1 = e2
        BE1 = 0.0
        ' 0.9996 is the UTM central scale factor, and LC0 holds the 500000 m false easting.
        OE = 0.9996
        BE2 = OE
        LN = (1.0 - Math.Sqrt(1.0 - e2 * e2)) / (1.0 + Math.Sqrt(1.0 - e2 * e2))
        LC0 = 500000.0
        ' N is the third flattening (a-b)/(a+b), and NE is the rectifying radius expanded to the
        ' tenth power of N.
        N = (AE - BE) / (AE + BE)
        NE = AE / (1.0 + N) * (1.0 + 1 / 4 * N ^ 2 + 1 / 64 * N ^ 4 + 1 / 256 * N ^ 6 + 25 / 16384 * N ^ 8 + 49 / 65536 * N ^ 10)
        ' E through DTZ are the seven inverse-series coefficients, each a polynomial in N, which
        ' strip the trigonometric terms of the projection in the next steps.
        E = 1 / 2 * N - 2 / 3 * N ^ 2 + 37 / 96 * N ^ 3 - 1 / 360 * N ^ 4 - 81 / 512 * N ^ 5 + 96199 / 604800 * _
        N ^ 6 - 5406467 / 38707200 * N ^ 7 + 7944359 / 67737600 * N ^ 8 - 7378753979 / 97542144000 * _
        N ^ 9 + 0.031220110524583594 * N ^ 10
        Q = 1 / 48 * N ^ 2 + 1 / 15 * N ^ 3 - 437 / 1440 * N ^ 4 + 46 / 105 * N ^ 5 - _
            1118711 / 3870720 * N ^ 6 + 51841 / 1209600 * N ^ 7 + 24749483 / 348364800 * N ^ 8 - _
            115295683 / 1397088000 * N ^ 9 + 0.10655334542825998 * N ^ 10
        X = 17 / 480 * N ^ 3 - 37 / 840 * N ^ 4 - 209 / 4480 * N ^ 5 + 5569 / 90720 * N ^ 6 + _
            9261899 / 58060800 * N ^ 7 - 6457463 / 17740800 * N ^ 8 + 2473691167 / 9289728000 * N ^ 9 - _
            0.04074740799829801 * N ^ 10
        C = 4397 / 161280 * N ^ 4 - 11 / 504 * N ^ 5 - 830251 / 7257600 * N ^ 6 + 466511 / 2494800 * _
            N ^ 7 + 324154477 / 7664025600 * N ^ 8 - 937932223 / 3891888000 * N ^ 9 - _
            0.017036401873367607 * N ^ 10
        DTCHI = 4583 / 161280 * N ^ 5 - 108847 / 3991680 * N ^ 6 - 8005831 / 63866880 * N ^ 7 + 22894433 / 124540416 * N ^ 8 + _
            0.20204924280973116 * N ^ 9 - 0.5153270518502853 * N ^ 10
        DTQ = 20648693 / 638668800 * N ^ 6 - 16363163 / 518918400 * N ^ 7 - 2204645983 / 12915302400 * N ^ 8 + 4543317553 / 18162144000 * N ^ 9 + _
            0.3279611048084538 * N ^ 10
        DTZ = 0.03973552796306703 * N ^ 7 - 0.03993272440972094 * N ^ 8 - 0.23917275861375797 * N ^ 9 + 0.34215442318796035 * N ^ 10
        ' KS and LD are the northing and the easting offset divided by the scaled rectifying
        ' radius. In the south the 10000000 m false northing is removed first, so KS stays
        ' nonnegative and the sign is restored afterwards.
        If HEMIS = 1 Then
            KS = CTE_Y / (BE2 * NE)
        Else
            KS = (10000000.0 - CTE_Y) / (BE2 * NE)
        End If
        ' An easting of exactly 500000 gives LD = 0, which places the point on the central
        ' meridian.
        LD = (CTE_X - LC0) / (BE2 * NE)
        ' LS and AC subtract the series sums from the scaled coordinates to give conformal
        ' coordinates; when LD is 0, every Sinh term vanishes and AC is 0.
        LS = KS - (E * Math.Sin(2 * KS) * Cosh(2 * LD) + Q * Math.Sin(4 * KS) * _
            Cosh(4 * LD) + X * Math.Sin(6 * KS) * Cosh(6 * LD) + C * Math.Sin(8 * KS) * _
            Cosh(8 * LD) + DTCHI * Math.Sin(10 * KS) * Cosh(10 * LD) + DTQ * Math.Sin(12 * KS) * _
            Cosh(12 * LD) + DTZ * Math.Sin(14 * KS) * Cosh(14 * LD))
        AC = LD - (E * Math.Cos(2 * KS) * Sinh(2 * LD) + Q * Math.Cos(4 * KS) * Sinh(4 * LD) + X * Math.Cos(6 * KS) * Sinh(6 * LD) + _
            C * Math.Cos(8 * KS) * Sinh(8 * LD) + DTCHI * Math.Cos(10 * KS) * Sinh(10 * LD) + _
            DTQ * Math.Cos(12 * KS) * Sinh(12 * LD) + DTZ * Math.Cos(14 * KS) * Sinh(14 * LD))
        ' AC1 is the tangent of the conformal latitude, and BE_N is the longitude offset from the
        ' central meridian in radians; when AC is 0, BE_N is 0.
        AC1 = Math.Sin(LS) / Math.Sqrt(Sinh(AC) ^ 2 + Math.Cos(LS) ^ 2)
        BE_N = Math.Atan(Sinh(AC) / Math.Cos(LS))
        AS_C = AC1
        ' Newton step that solves f(t) = t*sqrt(1+s^2) - s*sqrt(1+t^2) - AC1 for the tangent t of
        ' geodetic latitude, where s = sinh(e*atanh(e*t/sqrt(1+t^2))). DTLAT1 is f'(t), and the
        ' first guess is AC1.
        DTU = Sinh(e2 * ATanH(e2 * AS_C / Math.Sqrt(1.0 + AS_C ^ 2)))
        DTLAT = AS_C * Math.Sqrt(1.0 + DTU ^ 2) - DTU * Math.Sqrt(1.0 + AS_C ^ 2) - AC1
        DTLAT1 = (Math.Sqrt((1.0 + DTU ^ 2) * (1.0 + AS_C ^ 2)) - DTU * AS_C) * (1.0 - e2 ^ 2) * Math.Sqrt(1.0 + AS_C ^ 2) / (1.0 + (1.0 - e2 ^ 2) * AS_C ^ 2)
        GANS = AS_C - (DTLAT / DTLAT1)

        ' The same step repeats six more times, each one starting from the previous estimate, so
        ' EC6 is the seventh estimate; the steps are unrolled into a chain of named variables.
        CHIC = Sinh(AE1 * ATanH(AE1 * GANS / Math.Sqrt(1.0 + GANS ^ 2)))
        DTE = GANS * Math.Sqrt(1.0 + CHIC ^ 2) - CHIC * Math.Sqrt(1.0 + GANS ^ 2) - AC1
        E1 = (Math.Sqrt((1.0 + CHIC ^ 2) * (1.0 + GANS ^ 2)) - CHIC * GANS) * (1.0 - AE1 ^ 2) * Math.Sqrt(1.0 + GANS ^ 2) / (1.0 + (1.0 - AE1 ^ 2) * GANS ^ 2)
        EC1 = GANS - DTE / E1

        CHIC = Sinh(AE1 * ATanH(AE1 * EC1 / Math.Sqrt(1.0 + EC1 ^ 2)))
        DTE = EC1 * Math.Sqrt(1.0 + CHIC ^ 2) - CHIC * Math.Sqrt(1.0 + EC1 ^ 2) - AC1
        E1 = (Math.Sqrt((1.0 + CHIC ^ 2) * (1.0 + EC1 ^ 2)) - CHIC * EC1) * (1.0 - AE1 ^ 2) * Math.Sqrt(1.0 + EC1 ^ 2) / (1.0 + (1.0 - AE1 ^ 2) * EC1 ^ 2)
        EC2 = EC1 - DTE / E1

        CHIC = Sinh(AE1 * ATanH(AE1 * EC2 / Math.Sqrt(1.0 + EC2 ^ 2)))
        DTE = EC2 * Math.Sqrt(1.0 + CHIC ^ 2) - CHIC * Math.Sqrt(1.0 + EC2 ^ 2) - AC1
        E1 = (Math.Sqrt((1.0 + CHIC ^ 2) * (1.0 + EC2 ^ 2)) - CHIC * EC2) * (1.0 - AE1 ^ 2) * Math.Sqrt(1.0 + EC2 ^ 2) / (1.0 + (1.0 - AE1 ^ 2) * EC2 ^ 2)
        EC3 = EC2 - DTE / E1

        CHIC = Sinh(AE1 * ATanH(AE1 * EC3 / Math.Sqrt(1.0 + EC3 ^ 2)))
        DTE = EC3 * Math.Sqrt(1.0 + CHIC ^ 2) - CHIC * Math.Sqrt(1.0 + EC3 ^ 2) - AC1
        E1 = (Math.Sqrt((1.0 + CHIC ^ 2) * (1.0 + EC3 ^ 2)) - CHIC * EC3) * (1.0 - AE1 ^ 2) * Math.Sqrt(1.0 + EC3 ^ 2) / (1.0 + (1.0 - AE1 ^ 2) * EC3 ^ 2)
        EC4 = EC3 - DTE / E1

        CHIC = Sinh(AE1 * ATanH(AE1 * EC4 / Math.Sqrt(1.0 + EC4 ^ 2)))
        DTE = EC4 * Math.Sqrt(1.0 + CHIC ^ 2) - CHIC * Math.Sqrt(1.0 + EC4 ^ 2) - AC1
        E1 = (Math.Sqrt((1.0 + CHIC ^ 2) * (1.0 + EC4 ^ 2)) - CHIC * EC4) * (1.0 - AE1 ^ 2) * Math.Sqrt(1.0 + EC4 ^ 2) / (1.0 + (1.0 - AE1 ^ 2) * EC4 ^ 2)
        EC5 = EC4 - DTE / E1

        CHIC = Sinh(AE1 * ATanH(AE1 * EC5 / Math.Sqrt(1.0 + EC5 ^ 2)))
        DTE = EC5 * Math.Sqrt(1.0 + CHIC ^ 2) - CHIC * Math.Sqrt(1.0 + EC5 ^ 2) - AC1
        E1 = (Math.Sqrt((1.0 + CHIC ^ 2) * (1.0 + EC5 ^ 2)) - CHIC * EC5) * (1.0 - AE1 ^ 2) * Math.Sqrt(1.0 + EC5 ^ 2) / (1.0 + (1.0 - AE1 ^ 2) * EC5 ^ 2)
        EC6 = EC5 - DTE / E1

        PIE = BE_N * 180.0 / PI
        LATITU = Math.Atan(GANS) * 180.0 / PI
        LATITU = Math.Atan(EC1) * 180.0 / PI
        LATITU = Math.Atan(EC2) * 180.0 / PI
        LATITU = Math.Atan(EC3) * 180.0 / PI
        LATITU = Math.Atan(EC4) * 180.0 / PI
        LATITU = Math.Atan(EC5) * 180.0 / PI
        ' Only EC6 reaches the output, and SG2 comes out nonnegative even in the south because KS
        ' was made nonnegative.
        SG2 = Math.Atan(EC6) * 180.0 / PI
        SG3 = Math.Abs(SG2)
        ' The hemisphere sign is applied here, so southern latitudes become negative.
        If HEMIS = 1 Then
            SG4 = SG3
        Else
            SG4 = SG3 * -1
        End If

        LONGITU = PIE
        ' Longitude is the negated meridian plus the offset; e.g. -45 + 0 = -45 for a point on the
        ' 45° W meridian.
        LONGITU1 = LMC_CME + LONGITU
        LONGITU2 = Math.Abs(LONGITU)

        '----------------
        DTLATCM = CInt(Fix(Math.Abs(SG4))) * Math.Sign(SG4)
        ' Splits SG4 and LONGITU1 into whole degrees, minutes and seconds with five decimals.
        LATITUCM = CInt(Fix(Math.Abs(60.0 * (SG4 - DTLATCM))))
        LATITUCS = 3600.0 * (Math.Abs(SG4 - DTLATCM) - LATITUCM / 60.0)
        LATITUGCM = DTLATCM & "°" & LATITUCM & "'" & LATITUCS.ToString("F5") & Chr(34)
        DTLONGCM = CInt(Fix(LONGITU1)) * Math.Sign(SG2)
        LONGITUCM = CInt(Fix(Math.Abs(60.0 * (LONGITU1 - DTLONGCM))))
        LONGITUCS = 3600.0 * (Math.Abs(LONGITU1 - DTLONGCM) - LONGITUCM / 60.0)
        LONGITUGCM = DTLONGCM & "°" & LONGITUCM & "'" & LONGITUCS.ToString("F5") & Chr(34)
        ' VLOD keeps the signed decimal longitude.
        VLOD = LONGITU1

        '--------- tUDO EM GRAU, MINUTO E SEGUNDO-----------************************-------------------
        LONGITUC = LONGITU1

        ' Degrees and minutes are truncated absolute parts, and seconds are the leftover minute
        ' fraction times 60. The seconds use NCDG decimals from 0 to 6, and any other NCDG leaves
        ' them empty.
        LONGITUGRAU = Math.Abs(Fix(LONGITUC))
        LONGITUMIN = Math.Abs(Fix((LONGITUC - Fix(LONGITUC)) * 60.0))
        LONGITUGS = ""
        If NCDG = 0 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00")

        If NCDG = 1 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00.0")
        If NCDG = 2 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00.00")
        If NCDG = 3 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00.000")
        If NCDG = 4 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00.0000")
        If NCDG = 5 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00.00000")
        If NCDG = 6 Then LONGITUGS = Format$(Math.Abs(((LONGITUC - Fix(LONGITUC)) * 60 - Fix((LONGITUC - Fix(LONGITUC)) * 60)) * 60), "00.000000")

        ' Format$ follows the current culture, so any period is replaced to keep a comma decimal
        ' separator.
        LONGITUGS = Replace(LONGITUGS, ".", ",")

        ' VLO always ends with "W" and VLODEC always starts with a minus, whatever the sign of
        ' LONGITU1.
        VLO = LONGITUGRAU & "°" & LONGITUMIN & "'" & LONGITUGS & Chr(34) & " W"
        VLODEC = "-" & LONGITUGRAU & "°" & LONGITUMIN & "'" & LONGITUGS & Chr(34) & " "
        VLOCM = LONGITU1

        '----------------------
        VLAD = SG4
        LATITUC = SG4
        ' Example: SG4 = -23.5 gives 23 degrees, 30 minutes and "00" seconds when NCDG is 0.
        LATITUGRAU = Math.Abs(Fix(LATITUC))
        LATITUMIN = Math.Abs(Fix((LATITUC - Fix(LATITUC)) * 60.0))
        LATITUGS = ""
        If NCDG = 0 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00")

        If NCDG = 1 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00.0")
        If NCDG = 2 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00.00")
        If NCDG = 3 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00.000")
        If NCDG = 4 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00.0000")
        If NCDG = 5 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00.00000")
        If NCDG = 6 Then LATITUGS = Format$(Math.Abs(((LATITUC - Fix(LATITUC)) * 60 - Fix((LATITUC - Fix(LATITUC)) * 60)) * 60), "00.000000")

        LATITUGS = Replace(LATITUGS, ".", ",")

        ' VLA appends the hemisphere letter from ComboBox3, while VLADEC gets a leading minus only
        ' when the latitude is negative.
        VLA = LATITUGRAU & "°" & LATITUMIN & "'" & LATITUGS & Chr(34) & " " & ComboBox3.Text
        SINAL = ""
        If LATITUC < 0.0 Then SINAL = "-"
        VLADEC = SINAL & LATITUGRAU & "°" & LATITUMIN & "'" & LATITUGS & Chr(34) & " "
        VLACM = SG4
    End Sub

    ''' <summary>
    ''' Computes atanh as half the natural log of (1/v+1)/(1/v-1), which equals (1+v)/(1-v). The
    ''' arguments passed here are the eccentricity times t/sqrt(1+t^2), so their magnitude stays
    ''' below 1.
    ''' </summary>
    Public Function ATanH(ByVal value As Double) As Double
        Return Math.Log((1.0 / value + 1.0) / (1.0 / value - 1.0)) / 2.0
    End Function
End Class

' Converts UTM coordinates to geographic latitude and longitude and works out the UTM point scale
' factor and meridian convergence, storing the results as formatted strings in form-level
' variables. The inputs are the easting and northing strings VUTMX and VUTMY, the central meridian
' typed in ComboBox4, and the datum index IDATUM. CONVERTE_UTMGEOX and CALCULA_FATOR_ESCALAX run
' separate series for the same UTM point. CALCULA_CONVERGENCIA_FATORDEESCALA works from the stored
' decimal coordinates VLACM and VLOCM instead. The last two both write VFATORESCALA, so whichever
' runs last sets it.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors
Imports Microsoft.Win32
Imports System.Runtime.CompilerServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports System.Math

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region " 	VARIAVEIS GLOBAIS DO FormMEMORIALINCRA"


#End Region

#Region "				PROCEDIMENTOS GERAIS DO FormMEMORIALINCRA.VB				"

    ''' <summary>
    ''' The results are always labelled S and W.
    ''' </summary>
    Private Sub CONVERTE_UTMGEOX()
        'convertendo UTM para LatLong (Elipsoidal - Geodesicas)
        'Calculando os parametros da elipse:
        ' a = SemiEixo Maior da Elipse
        ' e = Excentricidade da elipse
        ' b = SemiEixo menor da Elipse
        ' ed = Excentricidade ao quadrado


        Dim UTMX As Double
        Dim UTMY As Double
        Dim VL0 As Integer

        Dim A As Double
        Dim B As Double
        Dim E As Double
        Dim Ed As Double
        Dim F As Double


        'Coeficientes da Serie
        Dim C0 As Double
        Dim C2 As Double
        Dim C4 As Double
        Dim C6 As Double
        Dim C8 As Double
        Dim C10 As Double

        Dim m0 As Double
        Dim M2 As Double
        Dim M4 As Double
        Dim M6 As Double
        Dim M8 As Double
        Dim M10 As Double

        Dim U2 As Double
        Dim U4 As Double
        Dim U6 As Double

        Dim Dx As Double
        Dim Dq As Double
        Dim Dy As Double
        Dim Mu1 As Double
        Dim Mu2 As Double
        Dim Mu3 As Double
        Dim Mu4 As Double
        Dim Mu5 As Double
        Dim Mu6 As Double
        Dim Mu7 As Double
        Dim FI1 As Double
        Dim RF As Double

        Dim A1 As Double
        Dim A2 As Double

        Dim DLA2 As Double
        Dim DLA4 As Double
        Dim DLA6 As Double
        Dim L1 As Double
        Dim DLO1 As Double
        Dim L3 As Double
        Dim DLO3 As Double
        Dim L5 As Double
        Dim DLO5 As Double
        Dim Dlam As Double

        Dim LAG As Double
        Dim SEC As Double
        Dim lap2 As Double
        Dim LGP2 As Double
        Dim laparg As Double
        Dim lgparg As Double
        Dim LAADM As Double
        Dim CC As Double

        Dim RADLA As Double
        Dim RADLO As Double

        Dim LONGITUGRAU As String
        Dim LONGITUMIN As String
        Dim LONGITUGS As String
        Dim LATITUGRAU As String
        Dim LATITUMIN As String
        Dim LATITUGS As String

        ' Val reads only a leading number with a dot decimal, so text it cannot parse becomes 0.
        ' VL0 is the central meridian as a positive number of degrees west.
        UTMX = Val(VUTMX)
        UTMY = Val(VUTMY)
        VL0 = Val(ComboBox4.Text) * 1
        ' Only indexes 0 to 3 set A and F. Any other IDATUM leaves both at zero, so 1/F is
        ' Infinity, B becomes NaN, and every result after it is NaN.
        If IDATUM = 0 Then  'SAD69
            A = 6378160
            F = 298.25000004
        End If
        If IDATUM = 1 Then
            A = 6378388
            F = 297.00074502
        End If
        If IDATUM = 2 Then   'WGS84
            A = 6378137
            F = 298.257223563
        End If
        If IDATUM = 3 Then   'SGL
            A = 6378137
            F = 298.257222101
        End If
        ' B is the semi-minor axis from the flattening. E is the first eccentricity and Ed the
        ' second eccentricity.
        B = A * (1 - 1 / F)
        E = (Sqrt(((A ^ 2 - B ^ 2))) / A)
        Ed = (Sqrt((A ^ 2 - B ^ 2))) / B

        ' C0 to C10 are the eccentricity series for the meridian arc length. They are used below
        ' as the terms M0 to M10.
        C0 = (1 + 3 / 4 * E ^ 2 + 45 / 64 * E ^ 4 + 175 / 256 * E ^ 6 + 11025 / 16384 * E ^ 8 + 43659 / 65536 * E ^ 10)
        C2 = (3 / 4 * E ^ 2 + 15 / 16 * E ^ 4 + 525 / 512 * E ^ 6 + 2205 / 2048 * E ^ 8 + 72765 / 65536 * E ^ 10)
        C4 = (15 / 64 * E ^ 4 + 105 / 256 * E ^ 6 + 2205 / 4096 * E ^ 8 + 10395 / 16384 * E ^ 10)
        C6 = (35 / 512 * E ^ 6 + 315 / 2048 * E ^ 8 + 31185 / 131072 * E ^ 10)
        C8 = (315 / 16384 * E ^ 8 + 3465 / 65536 * E ^ 10)
        C10 = (639 / 131072 * E ^ 10)

        ' Multiplying by PI/180 makes m0 the arc length of one degree, so Mu1 to FI1 come out in
        ' degrees. PI is the writable member, not Math.PI, so it must already hold a value when
        ' this runs.
        m0 = ((C0 * A * (1 - (E ^ 2))) * PI / 180)
        M2 = ((C2 * A * (1 - (E ^ 2))) / 2)
        M4 = ((C4 * A * (1 - (E ^ 2))) / 4)
        M6 = ((C6 * A * (1 - (E ^ 2))) / 6)
        M8 = ((C8 * A * (1 - (E ^ 2))) / 8)
        M10 = ((C10 * A * (1 - (E ^ 2))) / 10)

        ' Dq is the easting offset in millions of metres. The high powers in the terms below then
        ' stay near one. Dy measures from the 10,000,000 m false northing, so every northing is
        ' treated as south of the equator.
        Dx = Abs(500000.0# - UTMX)   'diferensa entre X nominal e x real
        Dq = 0.000001 * Dx
        Dy = 10000000.0# - UTMY

        ' Mu1 is a first guess that ignores the periodic terms. Each following line puts the
        ' previous latitude back into the arc series. After seven fixed passes, FI1 is the
        ' footpoint latitude in degrees.
        Mu1 = Dy / 0.9996 * 1 / m0
        Mu2 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu1)) - M4 * Sin(4 * RADIANOS(Mu1)) + M6 * Sin(6 * RADIANOS(Mu1)) - M8 * Sin(8 * RADIANOS(Mu1)) + M10 * Sin(10 * RADIANOS(Mu1))) / m0
        Mu3 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu2)) - M4 * Sin(4 * RADIANOS(Mu2)) + M6 * Sin(6 * RADIANOS(Mu2)) - M8 * Sin(8 * RADIANOS(Mu2)) + M10 * Sin(10 * RADIANOS(Mu2))) / m0
        Mu4 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu3)) - M4 * Sin(4 * RADIANOS(Mu3)) + M6 * Sin(6 * RADIANOS(Mu3)) - M8 * Sin(8 * RADIANOS(Mu3)) + M10 * Sin(10 * RADIANOS(Mu3))) / m0
        Mu5 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu4)) - M4 * Sin(4 * RADIANOS(Mu4)) + M6 * Sin(6 * RADIANOS(Mu4)) - M8 * Sin(8 * RADIANOS(Mu4)) + M10 * Sin(10 * RADIANOS(Mu4))) / m0
        Mu6 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu5)) - M4 * Sin(4 * RADIANOS(Mu5)) + M6 * Sin(6 * RADIANOS(Mu5)) - M8 * Sin(8 * RADIANOS(Mu5)) + M10 * Sin(10 * RADIANOS(Mu5))) / m0
        Mu7 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu6)) - M4 * Sin(4 * RADIANOS(Mu6)) + M6 * Sin(6 * RADIANOS(Mu6)) - M8 * Sin(8 * RADIANOS(Mu6)) + M10 * Sin(10 * RADIANOS(Mu6))) / m0
        FI1 = (Dy / 0.9996 + M2 * Sin(2 * RADIANOS(Mu7)) - M4 * Sin(4 * RADIANOS(Mu7)) + M6 * Sin(6 * RADIANOS(Mu7)) - M8 * Sin(8 * RADIANOS(Mu7)) + M10 * Sin(10 * RADIANOS(Mu7))) / m0
        ' RF is the prime vertical radius of curvature at the footpoint latitude.
        RF = A / Sqrt(1 - (E ^ 2) * (Sin(RADIANOS(FI1)) ^ 2))
        SEC = 0.0002777777777777778 ' 1/3600 (em Graus)

        ' Dividing by sin(1") makes every correction term come out in arc seconds. This is why the
        ' results are divided by 3600 before they are added to degrees.
        A1 = Sin(RADIANOS(SEC))
        A2 = (FI1 * PI / 180)
        ' The trailing constants rescale Dq back to metres and remove the 0.9996 scale factor. For
        ' example, 1.0008004802... equals 1/0.9996² and pairs with 1e12 for Dq².
        U2 = Tan(A2) / (2 * RF ^ 2 * A1) * (1 + (Ed ^ 2) * (Cos(A2) ^ 2)) * 1.000800480256128 * 1000000000000.0#
        DLA2 = U2 * Dq ^ 2
        U4 = Tan(A2) / (24 * RF ^ 4 * A1) * (5 + 3 * (Tan(A2) ^ 2) + 6 * (Ed ^ 2) * (Cos(A2) ^ 2) - 6 * (Ed ^ 2) * (Sin(A2) ^ 2) - 3 * (Ed ^ 4) * (Cos(A2) ^ 4) - 9 * (Ed ^ 4) * (Cos(A2) ^ 2) * (Sin(A2) ^ 2)) * 1.0016016012808964 * 1.0E+24
        DLA4 = U4 * Dq ^ 4

        U6 = Tan(A2) / (720 * RF ^ 6 * A1) * (61 + 90 * (Tan(A2) ^ 2) + 45 * (Tan(A2) ^ 4) + 107 * (Ed ^ 2) * (Cos(A2) ^ 2) - 162 * (Ed ^ 2) * (Sin(A2) ^ 2) - 45 * (Ed ^ 2) * (Tan(A2) ^ 2) * (Sin(A2) ^ 2)) * 1.0024033635872278 * 1.0E+36
        DLA6 = U6 * Dq ^ 6

        ' 1000400.16... equals 1e6/0.9996. This turns Dq back into true metres on the ellipsoid
        ' before it is divided by RF·cos(latitude).
        L1 = 1 / Cos(A2) / (RF * A1) * 1000400.1600640255
        DLO1 = L1 * Dq

        L3 = 1 / (Cos(A2) * 6 * RF ^ 3 * A1) * (1 + 2 * (Tan(A2) ^ 2) + (Ed ^ 2) * (Cos(A2) ^ 2)) * 1.001200960640384E+18
        DLO3 = L3 * Dq ^ 3

        L5 = 1 / (Cos(A2) * 120 * RF ^ 5 * A1) * (5 + 28 * (Tan(A2) ^ 2) + 24 * (Tan(A2) ^ 4) + 6 * (Ed ^ 2) * (Cos(A2) ^ 2) + 8 * (Ed ^ 2) * (Sin(A2) ^ 2)) * 1.0020024022417931E+30
        DLO5 = L5 * Dq ^ 5

        ' Dlam is the longitude difference from the central meridian in arc seconds, from the
        ' alternating series in the 1st, 3rd and 5th powers of the easting offset.
        Dlam = DLO1 - DLO3 + DLO5

        LAADM = Tan(A2) / RF / A1 * 1000000 / 0.9996
        LAG = LAADM * Dq

        laparg = Tan(A2) / (3 * RF ^ 3 * A1) * (1 + (Tan(A2) ^ 2) - (Ed ^ 2) * (Cos(A2) ^ 2) - 2 * (Ed ^ 4) * (Cos(A2) ^ 4)) * 1.0E+18 / 0.9988004799360002
        lap2 = laparg * Dq ^ 3

        lgparg = Tan(A2) / 15 / RF ^ 5 / A1 * (2 + 5 * (Tan(A2) ^ 5) + 3 * (Tan(A2) ^ 4)) * 1.0E+30 / 0.9980015993601282
        LGP2 = lgparg * Dq ^ 5

        'reducao em grau decimal
        If UTMX > 500000 Then
            CC = (LAG - lap2 + LGP2) / 3600 * -1
        Else
            CC = (LAG - lap2 + LGP2) / 3600
        End If

        ' A point east of the 500000 m false easting is nearer the Greenwich meridian. So the
        ' offset is taken away from the positive western longitude: with meridian 51 and Dlam =
        ' 1800", RADLO is 50.5.
        If UTMX > 500000 Then
            RADLO = VL0 - Dlam / 3600
        Else
            RADLO = VL0 + Dlam / 3600
        End If

        ' Fix truncates each part. Tracing RADLO = 51.5125: the degrees are 51, the minutes are
        ' Fix(30.75) = 30, and the seconds are 0.75·60 = 45.000.
        LONGITUGRAU = Abs(Fix(RADLO))
        LONGITUMIN = Abs(Fix((RADLO - Fix(RADLO)) * 60))

        LONGITUGS = Format(Abs(((((RADLO - Fix(RADLO)) * 60) - Fix((RADLO - Fix(RADLO)) * 60)) * 60)), "00.000")

        ' Format uses the current culture's separator. Swapping any dot for a comma gives a comma
        ' decimal in every culture.
        LONGITUGS = Replace(LONGITUGS, ".", ",")

        ' VLODEC holds the same text without the hemisphere letter and keeps a trailing space.
        VLO = LONGITUGRAU & "°" & LONGITUMIN & "'" & LONGITUGS & Chr(34) & " W"
        VLODEC = LONGITUGRAU & "°" & LONGITUMIN & "'" & LONGITUGS & Chr(34) & " "

        'LATITUDE
        RADLA = FI1 - DLA2 / 3600 + DLA4 / 3600 - DLA6 / 3600

        ' The latitude corrections are in arc seconds, so each is divided by 3600 before it is
        ' applied to the degree value FI1. The result is split into degrees, minutes and seconds
        ' the same way as the longitude.
        LATITUGRAU = Abs(Fix(RADLA))
        LATITUMIN = Abs(Fix((RADLA - Fix(RADLA)) * 60))
        LATITUGS = Format(Abs(((((RADLA - Fix(RADLA)) * 60) - Fix((RADLA - Fix(RADLA)) * 60)) * 60)), "00.000")

        LATITUGS = Replace(LATITUGS, ".", ",")

        VLA = LATITUGRAU & "°" & LATITUMIN & "'" & LATITUGS & Chr(34) & " S"
        VLADEC = LATITUGRAU & "°" & LATITUMIN & "'" & LATITUGS & Chr(34) & " "

    End Sub

    ''' <summary>
    ''' Computes the point scale factor by a second inverse series that works in radians throughout.
    ''' The footpoint latitude and the longitude offset from the central meridian feed the
    ''' scale-factor series, and only the formatted scale factor leaves this method.
    ''' </summary>
    Private Sub CALCULA_FATOR_ESCALAX()
        '****************** Constantes de calculo **************'
        PI = XPi
        ' Only the semi-axis follows IDATUM. The flattening below is one fixed value for all
        ' datums.
        Dim SemiEixoMaior As Double
        If IDATUM = 0 Then  'SAD69
            SemiEixoMaior = 6378160
        End If
        If IDATUM = 1 Then
            SemiEixoMaior = 6378388
        End If
        If IDATUM = 2 Then   'WGS84
            SemiEixoMaior = 6378137
        End If
        If IDATUM = 3 Then   'SGL
            SemiEixoMaior = 6378137
        End If
        Dim Achatamento As Double = 0.003352891869237217

        '*********************** SAD-69 ***************************************'

        Dim Easting As Double
        Dim Northing As Double
        Dim CentralMeridian As Double
        Dim FalseNorthing As Double
        Dim FalseEasting As Double
        Dim ScaleFactor As Double

        '****************** Entrada de Dados Datum Planimetrico ****************'

        Easting = Val(VUTMX)
        Northing = Val(VUTMY)
        ' Negating the typed meridian gives western longitudes as negative degrees.
        CentralMeridian = Val(ComboBox4.Text) * -1
        FalseNorthing = 10000000
        FalseEasting = 500000
        ScaleFactor = 0.9996
        '************************************************************************'

        'Calculo dos Coeficientes de Projecao

        'Calculo do 1 Coeficiente de Excentricidade (e)
        Dim ExcentricidadeE As Double = (2 / Achatamento - 1) ^ -1

        ' ExcentricidadeE works out to f/(2−f). The L coefficients built from it set up the first
        ' guess at the footpoint latitude.
        Dim CoeficienteL As Double = 1 + (3 * ExcentricidadeE) * (-1 + (1.75 * ExcentricidadeE) * (1 - (ExcentricidadeE / 0.79)))
        Dim CoeficienteL1 As Double = 1 - CoeficienteL + 0.0000000004
        Dim CoeficienteL2 As Double = 3 * ExcentricidadeE * (1 - (ExcentricidadeE / 0.269))
        Dim CoeficienteL3 As Double = 1.88 * CoeficienteL2

        'Calculo do Co-Latitude (fl)
        Dim Colatitude As Double
        ' This is an angle in radians from the northing offset. It is negative for southern points
        ' because Northing is less than the false northing.
        Colatitude = ((Northing - FalseNorthing) * (1 - Achatamento)) / (ScaleFactor * CoeficienteL * SemiEixoMaior)

        Dim CoeficienteL4 As Double = Cos(Colatitude) ^ 2

        'Calculo da Latitude Aproximada (@fl)
        Dim LatitudeAprox As Double
        ' The correction applied to Colatitude gives the approximate footpoint latitude that the
        ' later terms are built on.
        LatitudeAprox = Colatitude + (CoeficienteL1 * CoeficienteL4 * Tan(Colatitude) * (1 + CoeficienteL2 * CoeficienteL4 * (1 + CoeficienteL3 * CoeficienteL4)))

        Dim TangenteLatitudeAprox As Double = Tan(LatitudeAprox)
        Dim CoeficienteL5 As Double = TangenteLatitudeAprox ^ 2

        'Calculo do 1 Coeficiente de Achatamento (ES)
        Dim CoeficienteC As Double = 2 * Achatamento - Achatamento ^ 2

        'Calculo do 2 Coeficiente de Achatamento (E'S)
        Dim Coeficienteb As Double = CoeficienteC / (1 - CoeficienteC)

        Dim CoeficienteH As Double = Coeficienteb * Cos(LatitudeAprox) ^ 2

        'Calculo do Segundo Coeficiente Auxiliado (H)
        Dim CoeficienteH1 As Double = Sqrt(1 + CoeficienteH)

        'Calculo do Terceiro Coeficiente Auxiliar (r)
        Dim CoeficienteR As Double = (CoeficienteH1 * (1 - Achatamento) * (Easting - FalseEasting)) / (SemiEixoMaior * ScaleFactor)
        ' CoeficienteR is the easting offset turned into an angle on the ellipsoid, about 0.0157
        ' for an easting of 600000. Its square is reused in every higher-order term.
        Dim CoeficienteR1 As Double = CoeficienteR ^ 2

        Dim Latitude As Double
        'Calculo da Latitude (fa)
        Dim LatitudeT1 As Double = (TangenteLatitudeAprox * CoeficienteR1) / 2
        Dim LatitudeT2 As Double = CoeficienteL5 * (1 - CoeficienteH * (2 + 3 * CoeficienteH)) + CoeficienteH * (2 - CoeficienteH)
        Dim LatitudeT3 As Double = 4 + 3 * CoeficienteL5 * (2 + CoeficienteL5)
        ' Latitude is a correction in radians that is added to LatitudeAprox below. It is not the
        ' final latitude itself.
        Latitude = LatitudeT1 * (-1 - CoeficienteH + CoeficienteR1 / 12 * (5 + 3 * LatitudeT2 - CoeficienteR1 / 2 * LatitudeT3))

        Dim Longitude As Double
        'Calculo da Longitude
        Dim LongitudeT1 As Double = 1 + 2 * CoeficienteL5 + CoeficienteH - CoeficienteR1 / 20 * (5.5 + 4 * CoeficienteL5 * (7 + 6 * CoeficienteL5))
        ' Longitude is the offset from the central meridian in radians, not an absolute longitude.
        ' The scale factor depends only on this offset.
        Longitude = (CoeficienteR / Cos(LatitudeAprox)) * (1 - CoeficienteR1 / 6 * LongitudeT1)

        Dim LatitudeCalc As Double
        'Calculo da Latitude
        LatitudeCalc = LatitudeAprox + Latitude

        Dim LatitudeSeno As Double = Sin(LatitudeCalc)
        Dim LatidudeCos As Double = Cos(LatitudeCalc)

        'Calculo da Longitude
        Dim LongitudeCalc As Double = ((PI * CentralMeridian) / 180) + Longitude

        'Calculo da Convergencia Meridiana
        Dim Convergencia As Double = Longitude * LatitudeSeno + Longitude ^ 3 / 3 * LatitudeSeno * LatidudeCos ^ 2 * (1 + 3 * CoeficienteH + 2 * CoeficienteH ^ 2) + Longitude ^ 5 / 15 * LatitudeSeno * LatidudeCos ^ 4 * (2 - CoeficienteL5)

        'Calculo do Fator de Escala
        Dim FatorEscalaT1 As Double = (Longitude ^ 2 * LatidudeCos ^ 2) / 2 * (1 + CoeficienteH)
        Dim FatorEscalaT2 As Double = Longitude ^ 4 * LatidudeCos ^ 4 / 24 * (5 - 4 * CoeficienteL5 + 14 * CoeficienteH + 13 * CoeficienteH ^ 2 - 28 * CoeficienteL5 * CoeficienteH + 4 * CoeficienteH ^ 3 - 48 * CoeficienteL5 * CoeficienteH ^ 2 - 24 * CoeficienteL5 * CoeficienteH ^ 3)
        Dim FatorEscalaT3 As Double = Longitude ^ 6 * LatidudeCos ^ 6 / 720 * (61 - 148 * CoeficienteL5 + 16 * CoeficienteL5 ^ 2)
        ' For an easting of 600000 near the equator, FatorEscalaT1 is about 0.0157²/2 ≈ 0.000124,
        ' which gives about 0.9996·1.000124 ≈ 0.99972. At an easting of 500000 the result is
        ' exactly 0.9996.
        Dim FatorEscala As Double = ScaleFactor * (1 + FatorEscalaT1 + FatorEscalaT2 + FatorEscalaT3)

        Dim FatorEscalaMeridT4 As Double = 1 + CoeficienteH + Longitude ^ 2 * LatidudeCos ^ 2 / 12 * (5 - 4 * CoeficienteL5 + 42 * CoeficienteH + 13 * CoeficienteH ^ 2)
        Dim FatorEscalaMeridT5 As Double = ScaleFactor * (1 + Longitude ^ 2 * LatidudeCos ^ 2 / 2 * FatorEscalaMeridT4)
        Dim FatorEscalaMerid As Double = FatorEscala - FatorEscalaMeridT5

        ' This is the only result the method stores. The current culture sets the decimal
        ' separator.
        VFATORESCALA = Format(FatorEscala, "#0.00000000")
    End Sub

    ''' <summary>
    ''' Converts the decimal coordinates VLACM and VLOCM into packed D.MMSSsssss numbers and back,
    ''' finds the 6° zone's central meridian, and then applies spherical formulas for the scale
    ''' factor and the convergence.
    ''' </summary>
    Private Sub CALCULA_CONVERGENCIA_FATORDEESCALA()
        Dim LATGMS As Double
        Dim LATGGRAUS, LATGSEG, LATGSEGDEC As String
        Dim LONGMS As Double
        Dim LONGGRAUS, LONGSEG, LONGSEGDEC As String
        Dim STLAT, STLONG As String
        Dim LATG, LONGG As Double
        Dim FUSO, ZONA, ZMERID, ZVCM As Integer
        Dim A, B, C, D As String
        Dim E, F, G, H As String
        Dim AS1, AS2 As Double
        Dim ZSIGNAL As String
        Dim LSEG, LGRAUS, LMINUTOS As Double
        Dim ISEG, IGRAUS, IMINUTOS As Double
        Dim MSEG, MGRAUS, MMINUTOS, MSEGUNDOS As Double
        Dim ZG, ZMI As Double
        'Converte Longitude e Latitude de Graus para Decimal

        LATGMS = VLACM
        ' The degrees, minutes and seconds are split on absolute values, so the sign is dropped
        ' here. The hemisphere is restored later from ComboBox3 and by negating the longitude. The
        ' comma-to-dot swap keeps the seconds readable by Val.
        LATGGRAUS = CStr(Abs(Fix(LATGMS)))
        LATGSEG = CStr(Abs(Fix((LATGMS - Fix(LATGMS)) * 60)))
        LATGSEGDEC = Replace(Format(Abs(((LATGMS - Fix(LATGMS)) * 60 - Fix((LATGMS - Fix(LATGMS)) * 60)) * 60), "00.00000"), ",", ".")
        'Redefini as variaveis
        A = LATGGRAUS
        B = LATGSEG.PadLeft(2, "0"c)
        ' C is the whole seconds, padded to two digits. D is the fractional seconds scaled to five
        ' digits: 45.12345 seconds gives C = "45" and D = "12345".
        C = Fix(Val(LATGSEGDEC)).ToString.PadLeft(2, "0"c)
        D = Val(LATGSEGDEC).ToString(System.Globalization.CultureInfo.InvariantCulture)
        D = Fix((Val(D) - Fix(Val(C))) * 100000).ToString.PadLeft(5, "0"c)

        LONGMS = VLOCM
        LONGGRAUS = CStr(Abs(Fix(LONGMS)))
        LONGSEG = CStr(Abs(Fix((LONGMS - Fix(LONGMS)) * 60)))
        LONGSEGDEC = Replace(Format(Abs(((LONGMS - Fix(LONGMS)) * 60 - Fix((LONGMS - Fix(LONGMS)) * 60)) * 60), "00.00000"), ",", ".")
        E = LONGGRAUS
        F = LONGSEG.PadLeft(2, "0"c)
        G = Fix(Val(LONGSEGDEC)).ToString.PadLeft(2, "0"c)
        H = Val(LONGSEGDEC).ToString(System.Globalization.CultureInfo.InvariantCulture)
        H = Fix((Val(H) - Fix(Val(G))) * 100000).ToString.PadLeft(5, "0"c)

        'Latitude em Graus decimal
        STLAT = A & "." & B & C & D

        ' For VLACM = 23.5, STLAT is "23.3000" followed by "00000", so LATG is the packed value
        ' 23.3 (23°30'00").
        LATG = Val(STLAT)


        'Longitude em Graus decimal
        STLONG = E & "." & F & G & H

        LONGG = Val(STLONG)

        Dim ZLAT As Boolean = True

        ' Longitude is always made negative, so every point is treated as west of Greenwich.
        LONGG = LONGG * -1

        Dim ZLONG As Boolean = False

        If ComboBox3.Text = ("N") Then LATG = LATG       'LATG : Latitude em Graus Decimais

        ' Only "S" flips the sign. Any other ComboBox3 text leaves the latitude north.
        If ComboBox3.Text = ("S") Then LATG = LATG * -1

        ' These steps reverse the packing. 23.3 gives 23 degrees and 30 minutes, so AS1 = 23 +
        ' 30/60 = 23.5, with the sign put back by ZG.
        ZG = Sign(LATG)                         'ZG = Verifica se a Latitude sera Norte (+1) ou Sul (-1)
        LSEG = LATG * ZG                        'LSEG : Transforma a Latitude em Absoluto
        LGRAUS = Int(LSEG)                      'LGRAUS : Proxima Etapa da Conversao - Parte Inteira
        LMINUTOS = (LSEG - LGRAUS) * 100        'LMINUTOS : Proxima Etapa da Conversao - Parte Fracao em Minutos
        ISEG = Int(LMINUTOS)                    'ISEG : Parte Inteira dos Minutos
        IMINUTOS = (LMINUTOS - ISEG) * 100      'IMINUTOS : Parte Segundos da Conversao
        AS1 = (LGRAUS + ISEG / 60 + IMINUTOS / 3600) * ZG

        ZMI = Sign(LONGG)
        MSEG = LONGG * ZMI
        MGRAUS = Int(MSEG)
        MMINUTOS = (MSEG - MGRAUS) * 100
        IGRAUS = Int(MMINUTOS)
        MSEGUNDOS = (MMINUTOS - IGRAUS) * 100
        AS2 = (MGRAUS + IGRAUS / 60 + MSEGUNDOS / 3600) * ZMI

        ' FUSO : Identificacao dos Meridianos do Fuso UTM
        FUSO = Int(AS2 / 6) * 6 + 3
        ZONA = Int(FUSO / 6) + 31
        ' FUSO is the central meridian of the 6° zone holding AS2. Int rounds down, so for AS2 =
        ' -51.5, Int(-8.58) = -9 and FUSO = -9·6+3 = -51.
        ZMERID = FUSO                           'ZMERID : Zona do Meridiano
        ZVCM = Int(ZMERID / 6) + 31

        Dim dfatorDeEscala As Double = 0.9996
        Dim dExcentricidade As Double = 1
        Dim DCOS As Double = Cos(RADIANOS(AS1))
        Dim FATORESCALA As Double
        ' This is the spherical form k0/sqrt(1 − (cosφ·sinΔλ)²). It equals 0.9996 on the central
        ' meridian and grows with the distance from it.
        FATORESCALA = dfatorDeEscala / Sqrt(dExcentricidade - (DCOS * Sin(RADIANOS(AS2 - ZMERID))) ^ 2)
        Dim DCONVERGENCIA As Double
        ' The convergence is in degrees. For φ = -23.5 and Δλ = -0.5, it is -0.5·sin(-23.5°) ≈
        ' +0.1994, which formats as +0°11'57".
        DCONVERGENCIA = (AS2 - ZMERID) * Sin(RADIANOS(AS1))

        ' The sign is taken before formatting because the degree, minute and second parts below
        ' use absolute values.
        If (DCONVERGENCIA < 0) Then ZSIGNAL = "-" Else ZSIGNAL = "+"

        LATGMS = DCONVERGENCIA
        LATGGRAUS = CStr(Abs(Fix(LATGMS)))
        LATGSEG = CStr(Abs(Fix((LATGMS - Fix(LATGMS)) * 60)))
        LATGSEGDEC = Format(Abs(((LATGMS - Fix(LATGMS)) * 60 - Fix((LATGMS - Fix(LATGMS)) * 60)) * 60), "00.000")

        ' VCM is set from the convergence, and VFATORESCALA then replaces any value the other
        ' scale-factor routine stored.
        VCM = ZSIGNAL & LATGGRAUS & "°" & LATGSEG & "'" & LATGSEGDEC & Chr(34) & " "
        ' Calcula o Fator de Escala
        VFATORESCALA = Format(FATORESCALA, "#0.00000000")

    End Sub

#End Region

#Region "					PROCEDIMENTOS DE CONTROLE DO FORM						"



    ''' <summary>
    ''' The picked item is copied when the selection changes. The TextChanged handler below also
    ''' covers text typed into the box, so VSXNFONTE follows whichever happened last.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        VSXNFONTE = ComboBox8.SelectedItem.ToString
    End Sub

    Private Sub ComboBox8_TextChanged(sender As Object, e As System.EventArgs) Handles ComboBox8.TextChanged
        VSXNFONTE = ComboBox8.Text
    End Sub

#End Region

End Class

' Holds the registry key handles and subkey paths, a block of public string slots shared across
' the program, and two helpers that format numbers in Brazilian Portuguese style with a
' caller-chosen number of decimals.
Imports System.Security.AccessControl

Module ModMEMORIALINCRA
    ''' <summary>
    ''' Declared without a value, so both keys are Nothing until something assigns them.
    ''' </summary>
    Public K_MEMREG, K_MICREG As Microsoft.Win32.RegistryKey
    Public MICREG As String = "Software\Valnero"
    Public MEMREG As String = "Software\Valnero\MEMORIALINCRA"
    Public FLAGOK As Boolean, XDRV As String, XDRVT As String
    ''***************************************
    '' *** DECLARACAO DE VARIAVEIS GLOBAIS ***
    ''***************************************
    Public I As Integer 'CONTADOR GERAL
    Public X01, X02, X03, X04, X05, X06, X07, X08, X09, X10, X11, X12, X13, X14, X15, X16, X17, X18, X19, X20, X21, X22, X23, X23A, X23B, X24, X25 As String
    Public X26, X27, X28, X29, X30, X31, X32, X33, X34, X35, X36, X37, X38, X39, X40, X41, X42, X43, X44, X45, X46, X47, X48, X49, X50 As String
    Public X51, X52, X53, X54, X55, X56, X57, X58, X59, X60, X61, X62, X63, X64, X65, X66, X67, X68, X69, X70, X71, X72, X73, X74, X75 As String
    Public X76, X77, X78, X79, X80, X81, X82, X83, X84, X85, X86, X87, X88, X89, X90 As String


    Public Function CONVNUMMIL(ByVal VV As Double, ByVal DD As Integer) As String
        ' Uses "." for thousands and "," for decimals, so CONVNUMMIL(1234.5, 2) gives "1.234,50".
        CONVNUMMIL = VV.ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function


    Public Function CONVSTRMIL(ByVal VV As String, ByVal DD As Integer) As String
        ' Val reads only a leading number with "." as the decimal point, so "12,5" becomes 12 and
        ' formats as "12,00", and text that does not start with a number gives "0,00".
        CONVSTRMIL = Val(VV).ToString("N" & DD, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
    End Function

  
End Module

'FIM DO MODULO
'.............

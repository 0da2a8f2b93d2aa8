' Formats numbers to text and parses text to numbers using a decimal and a thousands separator,
' read from the user's Windows locale on construction or set explicitly via SetStringFormat. Every
' conversion first calls InitNumberFormatInfor, which clones one NumberFormatInfo on first use and
' copies the current separators into it, so separator changes apply from the next call. That
' single instance is reused, and its NumberDecimalDigits is overwritten by each formatting call.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.text
Imports System.Runtime.InteropServices

Public Class FormatNumber


#Region "VAR"

    Dim oInfor As NumberFormatInfo = Nothing
    Public sSeparatorDecimal, sSeparatorThousand As String

#End Region

#Region "API"

    Private Declare Function GetLocaleInfo Lib "KERNEL32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, _
                                                                                  ByVal LCType As Integer, _
                                                                                  ByVal lpLCData As StringBuilder, _
                                                                                  ByVal cchData As Integer) As Integer

    Private Const LOCALE_USER_DEFAULT = 1024
    Private Const LOCALE_SDECIMAL = 14            '  decimal separator
    Private Const LOCALE_STHOUSAND = 15           '  thousand separator

#End Region

#Region "NEW-SET"

    Public Sub New()
        sSeparatorDecimal = SeparatorDecimal()
        sSeparatorThousand = SeparatorThousand()
    End Sub

    Public Function SeparatorDecimal() As String
        Dim Result As Integer
        Dim s As StringBuilder = New StringBuilder(10)
        ' GetLocaleInfo returns the count of characters written including the terminating null, so
        ' one is subtracted to drop it.
        Result = GetLocaleInfo(LOCALE_USER_DEFAULT, LOCALE_SDECIMAL, s, s.Capacity)
        Return s.ToString.Substring(0, Result - 1)
    End Function

    Public Function SeparatorThousand() As String
        Dim Result As Integer
        Dim s As StringBuilder = New StringBuilder(10)
        Result = GetLocaleInfo(LOCALE_USER_DEFAULT, LOCALE_STHOUSAND, s, s.Capacity)
        Return s.ToString.Substring(0, Result - 1)
    End Function

    Public Sub SetStringFormat()
        sSeparatorDecimal = SeparatorDecimal()
        sSeparatorThousand = SeparatorThousand()
    End Sub

    Public Sub SetStringFormat(ByVal SeparatorDecimal As String, ByVal SeparatorThousand As String)
        sSeparatorDecimal = SeparatorDecimal
        sSeparatorThousand = SeparatorThousand
    End Sub

#End Region

#Region "FUNCTION"

    Private Sub InitNumberFormatInfor()
        If oInfor Is Nothing Then
            oInfor = CultureInfo.InstalledUICulture.NumberFormat.Clone
        End If
        With oInfor
            ' Digits are grouped in threes, e.g. 1234567 becomes 1,234,567 when the thousands
            ' separator is a comma.
            .NumberGroupSizes = New Integer() {3}
            .NumberDecimalSeparator = sSeparatorDecimal
            .CurrencyDecimalSeparator = sSeparatorDecimal
            .NumberGroupSeparator = sSeparatorThousand
            .CurrencyGroupSeparator = sSeparatorThousand
        End With
    End Sub

    Public Function ConvertNumber2String(ByVal dValue As Double, ByVal decimals As Integer) As String
        ' Rounds to the requested decimals first, so the Decimal overload then keeps exactly the
        ' digits that remain.
        Return ConvertNumber2String(Convert.ToDecimal(Math.Round(dValue, decimals)))
    End Function

    Public Function ConvertNumber2String(ByVal dValue As Double) As String
        Return ConvertNumber2String(Convert.ToDecimal(dValue))
    End Function

    Public Function ConvertNumber2String(ByVal dValue As Decimal) As String
        Dim temp As String
        Dim pos As Integer
        InitNumberFormatInfor()
        ' The general format shows only the digits the value actually has, so the text after the
        ' decimal separator gives the digit count for N. For example, 1234.5 with '.' and ','
        ' gives "1234.5", pos 4, one decimal digit, and the result "1,234.5".
        temp = dValue.ToString("g", oInfor)
        pos = temp.IndexOf(sSeparatorDecimal)
        If pos >= 0 Then
            oInfor.NumberDecimalDigits = temp.Length - pos - 1
        Else
            oInfor.NumberDecimalDigits = 0
        End If
        Return dValue.ToString("N", oInfor)
    End Function

    Public Function ConvertNumber2String(ByVal dValue As Integer) As String
        InitNumberFormatInfor()
        oInfor.NumberDecimalDigits = 0
        Return dValue.ToString("n", oInfor)
    End Function

    Public Function ConvertString2NumberDouble(ByVal sText As String) As Double
        If Not sText Is Nothing Then
            If sText.Length > 0 Then
                InitNumberFormatInfor()
                Try
                    ' Null or empty text, or text that fails to parse (for example with separators
                    ' other than the current ones), ends up returning 0.
                    Return Convert.ToDouble(sText, oInfor)
                Catch
                End Try
            End If
        End If
        Return 0.0
    End Function

    Public Function ConvertString2NumberInt(ByVal sText As String) As Integer
        If Not sText Is Nothing Then
            If sText.Length <> 0 Then
                InitNumberFormatInfor()
                Try
                    ' Parsing goes through Double so text with decimals is accepted.
                    ' Convert.ToInt32 rounds to nearest with ties to even, so 2.5 gives 2, and an
                    ' out-of-range value throws, is caught, and gives 0.
                    Return Convert.ToInt32(ConvertString2NumberDouble(sText))
                Catch
                End Try
            End If
        End If
        Return 0
    End Function

#End Region

End Class

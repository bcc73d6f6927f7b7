' Declares two user32.dll keyboard-layout functions for P/Invoke, along with two enums for an
' information display mode and a classifier kind.
Option Explicit

Imports System.Runtime.InteropServices

Module MUI
    <DllImport("user32.dll", EntryPoint:="LoadKeyboardLayout")> _
    Public Function LoadKeyboardLayout(ByVal pwszKLID As String, ByVal Flags As UInteger) As IntPtr
    End Function

    ''' <summary>
    ''' When nBuff is 0 the array is not filled and the number of installed layouts is returned.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetKeyboardLayoutList")> _
    Public Function GetKeyboardLayoutList(ByVal nBuff As Integer, <Out()> ByVal lpList() As IntPtr) As Integer
    End Function
End Module

    Public Enum En_ShowInfoMode As Integer
        SHOW_BROWSE
        SHOW_PRINT
    End Enum

    Public Enum En_Classificator As Integer
        Firms
        Offers
    End Enum

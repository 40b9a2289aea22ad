Option Strict Off
Option Explicit On
Module modKeyState
  Public Declare Function GetKeyState Lib "user32.dll" (ByVal nVirtKey As Integer) As Short
  Public Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Long) As Integer

  ''' <summary>
  ''' GetKeyState sets the low bit while a toggle key is on.
  ''' </summary>
  Public Const KEY_TOGGLED = &H1s
  Public Const KEY_PRESSED = &H1000s
  Public Const sk As Integer = &H10S  '16
  ''' <summary>
  ''' Declared without a type, so it holds an Object.
  ''' </summary>
  Public HandleFormPrincipal

End Module

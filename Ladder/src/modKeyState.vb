Option Strict Off
Option Explicit On
Module modKeyState
  ''' <summary>
  ''' Keys held down, by key code, as the Ladder control sees them: set by its KeyDown, cleared by
  ''' its KeyUp and when it loses the focus. TeclasNaoLidas keeps a press until GetKeyState has
  ''' answered it once, so a tap shorter than the scanner's poll is not lost.
  ''' </summary>
  Public TeclasPressionadas(255) As Boolean
  Public TeclasNaoLidas(255) As Boolean

  ''' <summary>
  ''' Answers from the tracked state, with KEY_PRESSED set while the key is held or not yet read.
  ''' </summary>
  Public Function GetKeyState(ByVal nVirtKey As Integer) As Short
    Dim Pressionada As Boolean = TeclasPressionadas(nVirtKey And 255) Or TeclasNaoLidas(nVirtKey And 255)
    TeclasNaoLidas(nVirtKey And 255) = False
    If Pressionada Then Return KEY_PRESSED
    Return 0
  End Function

  ''' <summary>
  ''' The toggle bit of the Windows call; the state tracked here has none.
  ''' </summary>
  Public Const KEY_TOGGLED = &H1s
  Public Const KEY_PRESSED = &H1000s
  Public Const sk As Integer = &H10S  '16
  ''' <summary>
  ''' Declared without a type, so it holds an Object.
  ''' </summary>
  Public HandleFormPrincipal

End Module

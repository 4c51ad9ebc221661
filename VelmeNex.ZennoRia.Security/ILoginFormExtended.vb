''' <summary>
''' This interface is used to support the Login/Switch User form
''' in VelmeNex.ZennoRia.
''' </summary>
Public Interface ILoginFormExtended
Inherits ILoginForm

''' <summary>
''' Callers must handle a Nothing result as well as True and False.
''' </summary>
Function ShowDialog() As System.Nullable(Of System.Boolean)

Event FormClosing As Windows.Forms.FormClosingEventHandler

Sub Close()
Sub Activate()
End Interface

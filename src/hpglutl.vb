' Four value structures of public Double and Boolean fields with no methods; assignments copy
' them, and new instances start with zeros and False.
Option Strict Off
Imports System

Public Structure ziperElm
    Public sx, sy, ex, ey As Double
    Public ss As Boolean
    Public li As Double
    Public lf As Boolean
End Structure

Public Structure coorDinateElms
    Public ox, oy, dx, dy As Double
End Structure

Public Structure coorDinate
    Public x, y As Double
End Structure


Public Structure AngshiftDist
    Public od, dd As Double 'origin shift to destination shift angle, dist.
End Structure

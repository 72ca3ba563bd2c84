' Keeps one shared LDGDI drawing object that any code in the project can use.
Option Explicit On 

Imports VB = Microsoft.VisualBasic

Module UpgradeSupport
	
	Friend LDGDICDrawing_definst As LDGDI.CDrawing = New LDGDI.CDrawingClass
	
End Module

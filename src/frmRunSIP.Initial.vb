' Provides a linear interpolation helper and a routine that sizes the form's working arrays from
' nnps, nnsp, nnSprds and the layer and spread maximums. That routine also sets marker characters
' and resets selected entries to blank or zero. ReDim without Preserve replaces each array, so
' earlier contents are lost.
Option Strict Off
Option Explicit On
Partial Public Class frmRunSIP
	Inherits System.Windows.Forms.Form
	
	Private Function terp(ByRef X1 As Single, ByRef Y1 As Single, ByRef X2 As Single, ByRef Y2 As Single, ByRef X As Single) As Single
		' When X1 and X2 lie within 0.1 the slope would be unstable, so the midpoint of Y1 and Y2
		' is returned.
		If System.Math.Abs(X2 - X1) < 0.1 Then
			terp = (Y1 + Y2) / 2.0#
		Else
			' Straight-line interpolation: X1=0, Y1=10, X2=10, Y2=20, X=5 gives 5*10/10+10 = 15;
			' an X outside X1..X2 extrapolates.
			terp = (X - X1) * (Y2 - Y1) / (X2 - X1) + Y1
		End If
	End Function
	
	Private Sub Initial()
		ReDim krg(nnps, nnsp, nnSprds)
		ReDim il(MAXLAYERS)
		ReDim ip(103)
		ReDim it(53)
		ReDim krs2(nnsp, nnSprds, 4, 2)
		ReDim kl(nnsp, nnSprds)
		ReDim kr(nnsp, nnSprds)
		ReDim ls(nnsp, nnSprds)
		ReDim p(nnps, nnsp, nnSprds)
		ReDim d(nnps, nnsp, nnSprds)
		ReDim tr(nnps, nnsp, nnSprds)
		ReDim prg(nnps, nnsp, nnSprds)
		ReDim erg(nnps, nnsp, nnSprds)
		ReDim trg(nnps, nnsp, nnSprds)
		ReDim erp(nnps, nnSprds, 4)
		ReDim trp(nnps, nnSprds, 4)
		ReDim dsg(nnps)
		ReDim tvg(nnps)
		ReDim trs(nnsp, nnSprds, 4)
		ReDim ers(nnsp, nnSprds, 4)
		ReDim prs2(nnsp, nnSprds, 4, 2)
		ReDim ers2(nnsp, nnSprds, 4, 2)
		ReDim zrsp(nnsp)
		ReDim zrg(nnps, nnsp)
		ReDim avvdd(nnsp)
		ReDim es(nnsp, nnSprds)
		ReDim vreg(MAXLAYERS)
		ReDim preg(MAXLAYERS)
		ReDim vhob(MAXLAYERS)
		ReDim phob(MAXLAYERS)
		ReDim bl(MAXSPREADS)
		ReDim eg2(nnps, nnSprds, 2)
		ReDim es2(nnsp, nnSprds, 2)
		ReDim pg2(nnps, nnSprds, 2)
		ReDim ps2(nnsp, nnSprds, 2)
		ReDim trs2(nnsp, nnSprds, 2)
		iz = 0
		
		i1 = 1
		big = 9999999
		ibl = " "
		iss = "s"
		isq = "#"
		iast = "*"
		iplus = "+"
		idash = "-"
		icoln = ":"
		iques = "?"
		ix = "x"
		ibee = "b"
		il(1) = "1"
		il(2) = "2"
		il(3) = "3"
		il(4) = "4"
		il(5) = "5"
		
		br2002 = "n"
		enter2 = "n"
		
		Dim kgas, ksprd, kn, kr0, kps As Integer
		
		' Loops start at 1, so index 0 entries keep their ReDim defaults.
		For kgas = 1 To nnsp
			For ksprd = 1 To nnSprds
				ls(kgas, ksprd) = 1
				For kn = 1 To 4
					For kr0 = 1 To 2
						krs2(kgas, ksprd, kn, kr0) = ibl
						ers2(kgas, ksprd, kn, kr0) = 0
					Next kr0
				Next kn
				
				For kps = 1 To nnps
					krg(kps, kgas, ksprd) = ibl
					erg(kps, kgas, ksprd) = 0
				Next kps
			Next ksprd
		Next kgas
		
		irep = 0
		
	End Sub
End Class

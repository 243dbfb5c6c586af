' Applies Newton-Raphson to f(x) = cos x - x³, with f'(x) = -sin x - 3x², starting from xi. Each
' iteration adds one ListView row holding the iteration number, the new root, the relative error,
' f and f'. The loop stops when the relative error falls to 1e-5 or below, after 100 iterations,
' or when f' is zero, showing a message box in the last two cases.
Imports MitaRio.Numeric

Namespace Numeric
    Public Class NewtonRaphsonClass

        Private iter As Integer, imax As Integer
        Private xrold As Double, xr As Double, xi As Double, er As Double, dfxi As Double, fxi As Double, x0 As Double
        Private tol As Double

        Public Function NewtonR(ByVal xi As Double, ByVal ListView1 As Windows.Forms.ListView) As Double
            imax = 100
            iter = 1
            tol = 0.00001

            Do While iter <= imax
                xrold = xr 'Raiz anterior
                'Calculos
                fxi = Math.Cos(xi) - xi ^ 3

                dfxi = -Math.Sin(xi) - 3 * xi ^ 2

                If dfxi = 0 Then

                    MsgBox("La derivada f'(x)=0, no se puede realizar el calculo", MsgBoxStyle.Critical)
                    Exit Do
                End If

                ' Takes one Newton step: from xi = 1, f = -0.4597 and f' = -3.8415, so xr ≈
                ' 0.8803.
                xr = xi - fxi / dfxi
                If xr <> 0 Then
                    er = Math.Abs((xr - xrold) / xr)
                End If
                'Meter los datos a la cuadricula
                xi = xr
                With ListView1.Items.Add(iter.ToString)
                    .SubItems.Add(xr.ToString)
                    .SubItems.Add(er.ToString)
                    .SubItems.Add(fxi.ToString)
                    .SubItems.Add(dfxi.ToString)
                End With
                iter += 1

                If er <= tol Then Exit Do
                If er > tol And iter > imax Then MsgBox("El metodo fracaso despues de  " & iter & "  iteracion(es)", MsgBoxStyle.Critical)

            Loop
            Return xr

        End Function


    End Class
End Namespace

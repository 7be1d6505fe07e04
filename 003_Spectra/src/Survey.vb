''' <summary>
''' Survey data model built from nested types. A Session pairs station point DN with backsight point
''' BN, holds the instrument and its observations, and returns the bearing from DN to BN in gon.
''' PoligonPoint and ObservationPoint convert into each other by copying ID, Aciklama and X, Y, Z.
''' </summary>
Public Class Survey
    Public Class Session
        Public DN As PoligonPoint
        Public BN As ObservationPoint
        Public Semt As Double
        Public IlkDogrultu As Double
        Public Alet As TotalStation
        ''' <summary>
        ''' This is a VisualBasic Collection, so it is untyped and indexed from 1.
        ''' </summary>
        Public Observations As New Microsoft.VisualBasic.Collection

        Public Sub New()

        End Sub

        ''' <summary>
        ''' ppBN is stored in an ObservationPoint field, so the object passed must actually be an
        ''' ObservationPoint for the assignment to succeed at run time.
        ''' </summary>
        Public Sub New(ByVal ppDN As PoligonPoint, ByVal ppBN As PoligonPoint)
            DN = ppDN
            BN = ppBN
        End Sub

        ''' <summary>
        ''' Uses the arguments rather than the fields. Example: DN at 0,0 and BN at X -1, Y 1 gives
        ''' Atan(-1), which is -50 gon; adding 200 for the negative ΔX gives 150.
        ''' </summary>
        Public Function SemtHesapla(ByVal DN As PoligonPoint, ByVal BN As PoligonPoint)
            'Semt hesaplama formülü: Atn(ΔY/ΔX) ile hesaplanan Atn değeri radyan türünden olduğu için, gon cinsine çevirmek için 200/π ile çarpılır. ΔX <0 ise sonuca 200g eklenir. sonuç 0 dan küçükse 400g eklenir.
            Dim sonuc As Double

            ' The tiny addend keeps the divisor nonzero when ΔX is exactly 0, so the result comes
            ' out near 100 gon, or 300 gon after wrapping.
            sonuc = System.Math.Atan((BN.Y - DN.Y) / (BN.X - DN.X + 1.0E-16)) * 63.66197723675813
            If BN.X - DN.X < 0 Then
                sonuc += 200
            End If
            ' BN at X 1, Y -1 relative to DN gives -50, which wraps to 350, so every result lies
            ' from 0 up to 400.
            If sonuc < 0 Then sonuc += 400
            Return sonuc
        End Function

        ''' <summary>
        ''' Performs the same calculation on the Session's own DN and BN, which must both be set
        ''' first.
        ''' </summary>
        Public Function SemtHesapla()
            'Semt hesaplama formülü: Atn(ΔY/ΔX) ile hesaplanan Atn değeri radyan türünden olduğu için, gon cinsine çevirmek için 200/π ile çarpılır. ΔX <0 ise sonuca 200g eklenir. sonuç 0 dan küçükse 400g eklenir.
            Dim sonuc As Double

            sonuc = System.Math.Atan((BN.Y - DN.Y) / (BN.X - DN.X + 1.0E-16)) * 63.66197723675813
            If BN.X - DN.X < 0 Then
                sonuc += 200
            End If
            If sonuc < 0 Then sonuc += 400
            Return sonuc
        End Function

    End Class

    Public Class ObservationPoint
        Inherits PoligonPoint

        Public Reflektor As Reflector

        Public Sub New(ByVal strID As String)
            MyBase.ID = strID
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies only ID, Aciklama and coordinates into a new object, so Reflektor is dropped.
        ''' </summary>
        Public Function ToPoligonPoint() As PoligonPoint
            Dim pp As New PoligonPoint
            pp.Aciklama = Aciklama
            pp.ID = ID
            pp.X = X
            pp.Y = Y
            pp.Z = Z
            Return pp
        End Function
    End Class

    Public Class Observation
        Public ID As Long
        Public TakeometriNokta As ObservationPoint
        Public YatayAci As Double
        Public DuseyAci As Double
        Public EgikMesafe As Double
        Public YatayMesafe As Double
        Public KotFarki As Double
    End Class

    Public Class PoligonPoint
        Public ID As String
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Aciklama As String

        Public Sub New(ByVal strID As String)
            ID = strID
        End Sub

        Public Sub New()

        End Sub

        Public Function ToObservationPoint() As ObservationPoint
            Dim ob As New ObservationPoint
            ob.Aciklama = Aciklama
            ob.ID = ID
            ob.X = X
            ob.Y = Y
            ob.Z = Z
            Return ob
        End Function


    End Class

    Public Class TotalStation
        Public Model As String
        Public AletYuksekligi As Double
        Public Aciklama As String

        Public Sub New()
        End Sub


        Public Sub New(ByVal dblAletYuksekligi As Double)
            AletYuksekligi = dblAletYuksekligi
        End Sub
    End Class

    Public Class Reflector
        Public Model As String
        Public ReflektorYuksekligi As Double
        Public Aciklama As String

        Public Sub New()

        End Sub

        Public Sub New(ByVal dblReflektorYuksekligi As Double)
            ReflektorYuksekligi = dblReflektorYuksekligi
        End Sub
    End Class
End Class

''' <summary>
''' Concrete description created with entity type "ET_BIPSBV"; all other behaviour is inherited from
''' TortalinDescription.
''' </summary>
Public Class TortalinVejledning
    Inherits TortalinDescription

    Protected Overrides Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_BIPSBV", "", False)
    End Sub

    Sub New(desktop As Desktop, eventManager As EventManager)
        MyBase.New(desktop, eventManager)

    End Sub
End Class

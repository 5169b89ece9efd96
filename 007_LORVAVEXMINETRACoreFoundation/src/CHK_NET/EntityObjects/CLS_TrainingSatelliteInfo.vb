' Holds a program's training record: description, creation date stored as text, project number,
' version and video URL.
Namespace Chk_Net.EntityObjects
    Public Class CLS_TrainingSatelliteInfo

        Public Property ProgramCode As String
        Public Property Description As String
        Public Property CreationDate As String
        Public Property TrainingProject As Integer
        Public Property TrainingProjectVersion As String
        Public Property UrlTrainingVideo As String

    End Class
End Namespace

Namespace Teigha.DatabaseServices
End Namespace

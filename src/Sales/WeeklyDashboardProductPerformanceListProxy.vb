Namespace Sales
End Namespace

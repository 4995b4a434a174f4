Namespace Sales

End Namespace

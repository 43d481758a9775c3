Namespace IO


End Namespace

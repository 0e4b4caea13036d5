' DB result codes; zero, named AllOk, is the only defined value.
Namespace DB
Public Enum LLBLError
  AllOk = 0
End Enum
End Namespace

Public Delegate Sub VoidFunc()

      SUBROUTINE S1(X)
      REAL X
      X = X + 1
      RETURN
      END
      SUBROUTINE S2(X)
      REAL X
      X = X + 2
      RETURN
      END
      SUBROUTINE S3(X)
      REAL X
      X = X + 3
      RETURN
      END
      SUBROUTINE S4(X)
      REAL X
      X = X + 4
      RETURN
      END

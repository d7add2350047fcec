      PROGRAM DEMO
      INTEGER I, N
      REAL X
C     COMPUTE A SUM·N
      N = 10
      X = 0.0
      DO 10 I = 1, N
         X = X + I
   10 CONTINUE
      IF (X .GT. 50.0) THEN
         WRITE(*,*) 'BIG', X
      ELSE
         WRITE(*,*) 'SMALL', X
      END IF
      IF (N .EQ. 0) GOTO 20
      CALL SHOW(X)
      GOTO 20
   20 CONTINUE
      STOP
      END
      SUBROUTINE SHOW(Y)
      REAL Y
      PRINT *, Y
      RETURN
      END

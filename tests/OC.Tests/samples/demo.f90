program demo
  implicit none
  integer :: i, n, v(2)
  real :: x
  n = 10
  v = (/ 1, 2 /)
  x = 0.0
  do i = 1, n
     x = x + i
  end do
  if (x > 50.0) then
     print *, 'big', x
  else
     print *, 'small', x
  end if
  select case (n)
  case (1)
     x = 1.0
  case default
     x = 0.0
  end select
  call show(x)
end program demo
subroutine show(y)
  real :: y
  write(*,*) y
  return
end subroutine show

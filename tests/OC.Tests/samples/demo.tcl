# Two procedures: a factorial and a main one
proc fact {n} {
    if {$n <= 1} {
        return 1
    } elseif {$n == 2} {
        return 2
    } else {
        set m [expr {$n - 1}]
        return [expr {$n * [fact $m]}]
    }
}
proc main {} {
    set total 0
    for {set i 0} {$i < 5} {incr i} {
        set total [expr {$total + $i}]
    }
    foreach x [list 1 2 3] {
        puts "x = $x"
    }
    set k 0
    while {$k < 10} {
        incr k
        if {$k > 5} {
            break
        }
        if {$k == 3} {
            continue
        }
    }
    switch $k {
        1 {
            puts "one"
        }
        2 {
            puts "two"
        }
        default {
            puts "other"
        }
    }
    gets stdin line
    set f [fact 5]
    puts "fact = $f"
    return $total
}
main

#include <stdio.h>
/* Sums and classifies numbers */
int total(int n)
{
    int i, s = 0;
    for (i = 0; i < n; i++) {
        s = s + i;
    }
    while (s > 100) {
        s = s - 10;
        if (s < 50) break;
    }
    if (s > 10) {
        printf("big\n");
    } else if (s > 5) {
        printf("medium\n");
    } else {
        printf("small\n");
    }
    switch (n) {
    case 1:
        s = 1;
        break;
    default:
        s = 0;
    }
    return s;
}
int main(void)
{
    int r, elsewhere;
    scanf("%d", &r);
    r = total(r);
    elsewhere = r;
    printf("%d\n", r);
    return 0;
}

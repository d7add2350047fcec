function r = demo(n)
% Sums and classifies n
r = 0;
for i = 1:n
    r = r + i;
end
k = 0;
while k < n
    k = k + 1;
    if k > 5
        break;
    end
end
if r > 10
    disp('big');
elseif r > 5
    disp('medium');
else
    disp('small');
end
switch k
    case 1
        r = helper(r);
    case 2
        r = r * 2;
    otherwise
        r = 0;
end
try
    x = sqrt(r);
catch
    x = 0;
end
fprintf('%d\n', x);
return
function show
disp('done');

// Shows the <title> text of a chart group as a tooltip while the pointer is over the group.
function Title(doc, size) {
    var svg = doc.documentElement, ns = "http://www.w3.org/2000/svg";
    var tip = doc.createElementNS(ns, "text");
    tip.setAttribute("font-size", size);
    tip.setAttribute("visibility", "hidden");
    svg.appendChild(tip);
    var groups = doc.getElementsByTagName("g");
    for (var i = 0; i < groups.length; i++) {
        var t = groups[i].getElementsByTagName("title");
        if (t.length == 0) continue;
        (function (text) {
            groups[i].addEventListener("mousemove", function (evt) {
                tip.textContent = text;
                tip.setAttribute("x", evt.clientX + 12);
                tip.setAttribute("y", evt.clientY + 12);
                tip.setAttribute("visibility", "visible");
            }, false);
            groups[i].addEventListener("mouseout", function () {
                tip.setAttribute("visibility", "hidden");
            }, false);
        })(t[0].textContent);
    }
}

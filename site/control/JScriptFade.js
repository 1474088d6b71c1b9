// SlideShow(box, stepMs, showMs, loop): the introduction page's picture slideshow (control/ctrlGioiThieuKH.ascx).
// The pictures lie on top of each other in box; each in turn fades in over the others and stays showMs.
function SlideShow(box, stepMs, showMs, loop) {
  var pics = box.getElementsByTagName('img'), current = 0;
  if (pics.length < 2) return;
  for (var i = 0; i < pics.length; i++) pics[i].style.opacity = i == 0 ? 1 : 0;
  function next() {
    if (!loop && current == pics.length - 1) return;
    var from = pics[current], to = pics[(current + 1) % pics.length], level = 0;
    current = (current + 1) % pics.length;
    var timer = setInterval(function () {
      level = Math.min(level + 0.05, 1);
      to.style.opacity = level;
      from.style.opacity = 1 - level;
      if (level == 1) { clearInterval(timer); setTimeout(next, showMs); }
    }, stepMs);
  }
  setTimeout(next, showMs);
}

// Shows the title of a result (the single sets) in a small box while the mouse is over it.
document.addEventListener('mouseover', function (e) {
  var el = e.target.closest ? e.target.closest('[title]') : null;
  if (!el || !el.classList.contains('alderix_ko_ergebnisse')) return;
  var tip = document.createElement('div');
  tip.className = 'alderix_tooltip';
  tip.textContent = el.getAttribute('title');
  el.setAttribute('data-title', el.getAttribute('title'));
  el.removeAttribute('title');
  document.body.appendChild(tip);
  var r = el.getBoundingClientRect();
  tip.style.left = (window.scrollX + r.left) + 'px';
  tip.style.top = (window.scrollY + r.bottom + 4) + 'px';
  el.addEventListener('mouseout', function () {
    el.setAttribute('title', el.getAttribute('data-title'));
    tip.remove();
  }, { once: true });
});

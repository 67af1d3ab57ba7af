// FlyTreeView client script. Expand, collapse, select and check change the page at once and are
// written to the tree's hidden field ("path:flags|..."), which the form's next postback sends.
(function () {
	var style = document.createElement('style');
	style.textContent = '.ftvN>.ftvC{display:none;padding-left:16px}.ftvN.ftvOpen>.ftvC{display:block}' +
		'.ftvLines .ftvN>.ftvC{border-left:1px dotted #808080;margin-left:5px;padding-left:10px}' +
		'.ftvFade .ftvC{animation:ftvFade .6s}@keyframes ftvFade{from{opacity:0}}' +
		'.ftvT{display:inline-block;width:1em;cursor:pointer;font-family:monospace}.ftvX{cursor:pointer;padding:0 2px}' +
		'.ftvSel{background:#316AC5;color:#FFF}.ftvMenu{display:none;position:absolute;z-index:9;background:#FFF;color:#000;border:1px solid #808080}' +
		'.ftvMenu div{padding:2px 12px;cursor:pointer}.ftvMenu div:hover{background:#316AC5;color:#FFF}';
	document.head.appendChild(style);

	var menuNode = null;

	function save(tree) {
		var state = [];
		tree.querySelectorAll('.ftvN').forEach(function (node) {
			var box = node.querySelector(':scope>input');
			state.push(node.getAttribute('data-p') + ':' + (node.classList.contains('ftvOpen') ? 'e' : '') +
				(box && box.checked ? 'c' : '') + (node.querySelector(':scope>.ftvSel') ? 's' : ''));
		});
		tree.querySelector(':scope>input').value = state.join('|');
	}

	function postBack(tree) {
		save(tree);
		tree.closest('form').submit();
	}

	document.addEventListener('click', function (e) {
		var target = e.target, item = target.closest('.ftvMenu [data-k]');
		document.querySelectorAll('.ftvMenu').forEach(function (menu) { menu.style.display = 'none'; });
		if (item && menuNode) {
			var keys = [item.getAttribute('data-k')];
			for (var n = menuNode; n; n = n.parentNode.closest('.ftvN'))
				keys.splice(1, 0, n.getAttribute('data-k') || '');
			save(menuNode.closest('.ftv'));
			__doPostBack(item.parentNode.getAttribute('data-u'), keys.join('\n'));
			return;
		}
		var part = target.closest('.ftvT,.ftvX,.ftvN>input'), node = part && part.parentNode, tree = node && node.closest('.ftv');
		if (!tree)
			return;
		if (part.classList.contains('ftvT') && part.textContent !== '\u00a0') {
			var open = node.classList.toggle('ftvOpen');
			part.textContent = open ? '-' : '+';
			if (open && node.hasAttribute('data-src'))
				postBack(tree);
			else
				save(tree);
		} else if (part.classList.contains('ftvX') && !node.hasAttribute('data-ns')) {
			tree.querySelectorAll('.ftvSel').forEach(function (s) { s.classList.remove('ftvSel'); });
			part.classList.add('ftvSel');
			save(tree);
		} else if (part.type === 'checkbox') {
			if (node.hasAttribute('data-pb'))
				postBack(tree);
			else
				save(tree);
		}
	});

	document.addEventListener('contextmenu', function (e) {
		var node = e.target.closest('.ftvN'), tree = node && node.closest('.ftv');
		var menu = tree && document.getElementById(tree.getAttribute('data-menu'));
		if (!menu)
			return;
		e.preventDefault();
		menuNode = node;
		menu.style.left = e.pageX + 'px';
		menu.style.top = e.pageY + 'px';
		menu.style.display = 'block';
	});
})();

// Client side of the RadSpell control: sends the text to the server through an ASP.NET client
// callback, then shows a dialog for each mistake in turn. Undo takes back the last ignore or change.
var RadSpell = {
	init: function (id, cfg, send) {
		cfg.send = send;
		document.getElementById(id).onclick = function () { RadSpell.check(cfg); };
	},

	call: function (name, cfg) {
		if (name && window[name]) window[name](cfg);
	},

	// The checked field, or the first text field inside a container such as a grid.
	field: function (cfg) {
		var el = document.getElementById(cfg.target);
		if (el && !/^(INPUT|TEXTAREA)$/.test(el.tagName))
			el = el.querySelector('textarea, input[type=text]');
		return el;
	},

	check: function (cfg) {
		RadSpell.call(cfg.started, cfg);
		cfg.field = RadSpell.field(cfg);
		if (!cfg.field) return alert('There is no text to check.');
		cfg.text = cfg.field.value;
		cfg.send('c' + cfg.text, cfg, RadSpell.result);
	},

	result: function (json, cfg) {
		cfg.errors = JSON.parse(json);
		cfg.index = 0;
		cfg.shift = 0;
		cfg.added = {};
		cfg.done = [];
		if (!cfg.errors.length) {
			alert('The spell check is complete: no mistakes found.');
			return RadSpell.call(cfg.finished, cfg);
		}
		RadSpell.show(cfg);
	},

	show: function (cfg) {
		while (cfg.index < cfg.errors.length && cfg.added[cfg.errors[cfg.index].MistakenWord]) cfg.index++;
		if (cfg.index == cfg.errors.length) return RadSpell.close(cfg, true);
		var d = cfg.dialog, error = cfg.errors[cfg.index];
		if (!d) {
			d = cfg.dialog = document.createElement('div');
			d.className = 'RadSpellDialog';
			d.innerHTML = '<div>Not in dictionary: <b></b></div><select size="5"></select>'
				+ '<div>Change to: <input type="text" /></div><button type="button">Ignore</button>'
				+ '<button type="button">Change</button><button type="button">Add to dictionary</button>'
				+ '<button type="button">Cancel</button><button type="button">Undo</button>';
			document.body.appendChild(d);
			var buttons = d.getElementsByTagName('button');
			d.list = d.getElementsByTagName('select')[0];
			d.change = d.getElementsByTagName('input')[0];
			d.list.onchange = function () { d.change.value = d.list.value; };
			buttons[0].onclick = function () { RadSpell.step(cfg, cfg.ignored, null); };
			buttons[1].onclick = function () { RadSpell.step(cfg, cfg.corrected, d.change.value); };
			buttons[2].onclick = function () {
				var word = cfg.errors[cfg.index].MistakenWord;
				cfg.added[word] = true;
				cfg.send('a' + word, cfg, function () { });
				RadSpell.call(cfg.wordAdded, cfg);
				RadSpell.show(cfg);
			};
			buttons[3].onclick = function () { RadSpell.close(cfg, false); };
			buttons[4].onclick = function () { RadSpell.undo(cfg); };
			if (!cfg.canAdd) buttons[2].style.display = 'none';
		}
		d.getElementsByTagName('b')[0].textContent = error.MistakenWord;
		d.list.options.length = 0;
		for (var i = 0; i < error.Suggestions.length; i++) d.list.options.add(new Option(error.Suggestions[i]));
		d.change.value = error.Suggestions.length ? error.Suggestions[0] : error.MistakenWord;
	},

	// Ignores the mistake, or changes it to value, and moves on.
	step: function (cfg, hook, value) {
		cfg.done.push({ index: cfg.index, text: cfg.text, shift: cfg.shift, undone: value == null ? cfg.ignoreUndone : cfg.changeUndone });
		if (value != null) RadSpell.replace(cfg, value);
		cfg.index++;
		RadSpell.call(hook, cfg);
		RadSpell.show(cfg);
	},

	undo: function (cfg) {
		var last = cfg.done.pop();
		if (!last) return;
		cfg.index = last.index;
		cfg.text = last.text;
		cfg.shift = last.shift;
		RadSpell.call(last.undone, cfg);
		RadSpell.show(cfg);
	},

	// Later offsets move by the change in length.
	replace: function (cfg, value) {
		var error = cfg.errors[cfg.index], start = error.OffsetInText + cfg.shift;
		cfg.text = cfg.text.substr(0, start) + value + cfg.text.substr(start + error.MistakenWord.length);
		cfg.shift += value.length - error.MistakenWord.length;
	},

	close: function (cfg, done) {
		if (cfg.dialog) document.body.removeChild(cfg.dialog);
		cfg.dialog = null;
		if (done) cfg.field.value = cfg.text;
		else RadSpell.call(cfg.cancelled, cfg);
		RadSpell.call(cfg.closing, cfg);
		if (done) RadSpell.call(cfg.finished, cfg);
	}
};

// FLRelease loader, part 1: builds the markup of a Flash movie from the name/value pairs
// that a processed page hands to AC_RunFlContentX (src, quality, width, height, ...).
function AC_FlBuildTags(args) {
  var objAttrs = '', params = '', embedAttrs = '';
  for (var i = 0; i + 1 < args.length; i += 2) {
    var name = args[i], value = args[i + 1];
    embedAttrs += ' ' + name + '="' + value + '"';
    if (name == 'width' || name == 'height') {
      objAttrs += ' ' + name + '="' + value + '"';
    } else {
      params += '<param name="' + (name == 'src' ? 'movie' : name) + '" value="' + value + '">';
    }
  }
  return '<object classid="clsid:d27cdb6e-ae6d-11cf-96b8-444553540000"' + objAttrs + '>' + params +
    '<embed' + embedAttrs + ' type="application/x-shockwave-flash"></embed></object>';
}

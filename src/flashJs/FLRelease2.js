// FLRelease loader, part 2: AC_RunFlContentX("name","value",...) writes the Flash movie
// into the page where it is called. Needs FLRelease1.js.
function AC_RunFlContentX() {
  document.write(AC_FlBuildTags(arguments));
}

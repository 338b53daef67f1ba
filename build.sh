#!/usr/bin/env bash
# Builds App.dll and the C# error page, and assembles the runnable site in site/ (or SITE_DIR).
set -euo pipefail
cd "$(dirname "$0")"
S=${SITE_DIR:-site}
dotnet build App.vbproj -nologo -v q -c Release -clp:ErrorsOnly
dotnet build NeatUpload/Error413.csproj -nologo -v q -c Release -clp:ErrorsOnly
mkdir -p $S/bin
cp bin/Release/net48/App.dll bin/Release/net48/ExcelDataReader.dll NeatUpload/bin/Release/net48/NeatUpload.Error413.dll $S/bin/
dotnet msbuild App.vbproj -nologo -getProperty:PkgMicrosoft_CodeDom_Providers_DotNetCompilerPlatform > $S/bin/roslyn.path
# Markup pages and user controls, each to its URL path.
cp --parents admin/{ziyuan,admin_loginout,xueqi_2,school,nianji}.aspx admin/{toolbar,tt}.ascx \
  my/{tongji,style,jihua}.aspx my/toolbutton.ascx res_main.aspx pinglun_add_del.aspx login.aspx \
  show_top_res.aspx show_tongzhi_all.aspx show_jihua.aspx "$S/"
# The site's own machineKey, made with its web.config: it keys the sign-in cookies' sign.
[ -f $S/web.config ] || sed "s|<system.web>|&\n    <machineKey validationKey=\"$(od -An -tx1 -N64 /dev/urandom | tr -d ' \n')\" />|" web.config > $S/web.config
cp -rn site_files/. "$S/"   # the template sheet, blank placeholders of the art the template pages list and copy
# The folders the site writes to, and any missing database made from its schema.
mkdir -p "$S"/{app_data,upload/{teacher,muban,tongzhi,jihua},uploadfile,photo_temp,photo_small,photo,images/index,css/login}
for db in main subject print tea; do
  [ -f "$S/app_data/$db.mdb" ] || sqlite3 "$S/app_data/$db.mdb" < "db/$db.sql"
done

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
while read -r src url; do
  mkdir -p "$S/$(dirname "$url")"
  cp "$src" "$S/$url"
done <<'LIST'
admin/ziyuan.aspx admin/ziyuan.aspx
admin/admin_loginout.aspx admin/admin_loginout.aspx
my/tongji.aspx my/tongji.aspx
admin/xueqi_2.aspx admin/xueqi_2.aspx
res_main.aspx res_main.aspx
admin/toolbar.ascx admin/toolbar.ascx
my/style.aspx my/style.aspx
admin/school.aspx admin/school.aspx
pinglun_add_del.aspx pinglun_add_del.aspx
login.aspx login.aspx
my/jihua.aspx my/jihua.aspx
show_top_res.aspx show_top_res.aspx
admin/tt.ascx admin/tt.ascx
my/toolbutton.ascx my/toolbutton.ascx
show_tongzhi_all.aspx show_tongzhi_all.aspx
show_jihua.aspx show_jihua.aspx
admin/nianji.aspx admin/nianji.aspx
LIST
# The site's own machineKey, made with its web.config: it keys the sign-in cookies' sign.
[ -f $S/web.config ] || sed "s|<system.web>|&\n    <machineKey validationKey=\"$(od -An -tx1 -N64 /dev/urandom | tr -d ' \n')\" />|" web.config > $S/web.config
cp -rn site_files/. "$S/"   # the template sheet, blank placeholders of the art the template pages list and copy
# The folders the site writes to, and any missing database made from its schema.
mkdir -p "$S"/{app_data,upload/{teacher,muban,tongzhi,jihua},uploadfile,photo_temp,photo_small,photo,images/index,css/login}
for db in main subject print tea; do
  [ -f "$S/app_data/$db.mdb" ] || sqlite3 "$S/app_data/$db.mdb" < "db/$db.sql"
done
